' Binds one activity plan record to the UI. Each editable field wraps a property of ItemModel and
' comes with read-only label, visibility and tooltip properties; the nullable keys also get a
' check-box property. Getters try design mode first, then the loaded ItemModel, then the lookup
' view model held in LKViewModel. Setters write through ChangePropertyValue, then flag the model,
' the attached parent collection and this view model as modified, and report through
' PropertyModified. The constructor registers the instance with its
' ActivityPlanViewModelCollection and then builds the child year collection, which
' LoadLinkedTables fills and AddActivityPlanYear extends.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class ActivityPlanViewModel
	Inherits ListModifyItemBaseViewModel

	''' <summary>
	''' Getter order: design mode returns a fixed Guid without touching the model, then the loaded
	''' ItemModel, then the lookup view model's stored "Activity" value, else Nothing. Once
	''' ItemModel is set, a missing value returns Nothing without consulting the lookup.
	''' </summary>
	<VSEditor("tblActivityPlan", "Activity")>
	Public Property Activity() As Guid?
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.Activity.HasValue Then Return ItemModel.Activity
				Return Nothing
			End If
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Guid?)("Activity")
			Return Nothing
		End Get
		Set(value As Guid?)
			' The old value is captured before the write so PropertyModified receives the
			' before-and-after pair. Unlike the getter, the setter reads ItemModel directly, so it
			' needs a loaded model.
			Dim oldValue As Guid? = ItemModel.Activity
			If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then RaisePropertyChanged("Activity")
			' The modified flags below are set on every assignment, whether or not
			' ChangePropertyValue returned True and raised the change notification.
			ItemModel.MarkAsModified()
			' Only an attached instance, one the constructor added to ParentCollection.vmList,
			' passes the dirty flag up to its collection.
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Activity", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Activity_Label() As String
		Get
			Dim labelText As String = ""
			' When UserGetLabelDsc returns False, the text comes from
			' EnsembleViewModel.GetTextString, keyed by the field name, with "Activity" as the
			' default text.
			If Not UserGetLabelDsc("Activity", labelText) Then labelText = EnsembleViewModel.GetTextString("Activity", "Activity")
			Return labelText
		End Get
	End Property

	Public Property Activity_IsChecked() As Boolean
		Get
			Return Activity.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = Activity.HasValue
			' Unchecking clears the key. Checking assigns the first entry of AvailableActivityLK.
			' If that list has no entries, a message is shown and Activity is left unchanged, so
			' an empty Activity still reads as unchecked.
			If Not value Then
				Activity = Nothing
			Else
				If AvailableActivityLK.Count = 0 Then
					DisplayMessage("Select " & Activity_Label, "No 'Activitys' found. Please close this form and define at least one 'Activity' in order to select this option")
				Else
					Activity_ActivityLK = AvailableActivityLK(0)
					RaisePropertyChanged("Activity_ActivityLK")
				End If
			End If
			RaisePropertyChanged("Activity_IsChecked")
			' Visibility is re-raised because in View mode it depends on whether Activity has a
			' value.
			RaisePropertyChanged("Activity_Visible")
			' The before-value recorded here is the check state, not the key, so listeners see a
			' Boolean change.
			PropertyModified("Activity_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Activity_Visible() As Boolean
		Get
			' A Hidden or Visible result from UserCodeCheckVisibility decides outright. Standard
			' shows the field except in View mode with no value: View mode with Activity = Nothing
			' gives False, and any other ViewMode gives True. Any other result hides the field.
			Select Case UserCodeCheckVisibility("Activity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not Activity.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Activity_ToolTip() As String
		Get
			' An empty user tooltip falls back to the fixed "Enter Activity" text.
			Dim toolTipText As String = UserDefinedToolTip("Activity")
			If toolTipText = "" Then toolTipText = "Enter Activity"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Same read order and write-through pattern as Activity, but against ItemModel.PupilID and the
	''' lookup's "PupilID" value.
	''' </summary>
	<VSEditor("tblActivityPlan", "PupilID")>
	Public Property PupilID() As Guid?
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID
				Return Nothing
			End If
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Guid?)("PupilID")
			Return Nothing
		End Get
		Set(value As Guid?)
			Dim oldValue As Guid? = ItemModel.PupilID
			If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("PupilID", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilID_Label() As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("PupilID", labelText) Then labelText = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
			Return labelText
		End Get
	End Property

	Public Property PupilID_IsChecked() As Boolean
		Get
			Return PupilID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = PupilID.HasValue
			' Unlike Activity and GroupID, checking the box picks no default pupil. Only
			' unchecking changes the value, by clearing PupilID.
			If Not value Then
				PupilID = Nothing
			End If
			RaisePropertyChanged("PupilID_IsChecked")
			RaisePropertyChanged("PupilID_Visible")
			PropertyModified("PupilID_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilID_Visible() As Boolean
		Get
			' Same rules as Activity_Visible, keyed on PupilID.
			Select Case UserCodeCheckVisibility("PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not PupilID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PupilID_ToolTip() As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("PupilID")
			If toolTipText = "" Then toolTipText = "Enter PupilID"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Same pattern as Activity, against ItemModel.GroupID and the lookup's "GroupID" value.
	''' </summary>
	<VSEditor("tblActivityPlan", "GroupID")>
	Public Property GroupID() As Guid?
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.GroupID.HasValue Then Return ItemModel.GroupID
				Return Nothing
			End If
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Guid?)("GroupID")
			Return Nothing
		End Get
		Set(value As Guid?)
			Dim oldValue As Guid? = ItemModel.GroupID
			If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then RaisePropertyChanged("GroupID")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("GroupID", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property GroupID_Label() As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("GroupID", labelText) Then labelText = EnsembleViewModel.GetTextString("GroupID", "Group ID")
			Return labelText
		End Get
	End Property

	Public Property GroupID_IsChecked() As Boolean
		Get
			Return GroupID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = GroupID.HasValue
			' Unchecking clears GroupID. Checking takes AvailableGroupLK(0) through
			' GroupID_GroupLK, or shows a message and changes nothing when no groups are
			' available.
			If Not value Then
				GroupID = Nothing
			Else
				If AvailableGroupLK.Count = 0 Then
					DisplayMessage("Select " & GroupID_Label, "No 'Groups' found. Please close this form and define at least one 'Group' in order to select this option")
				Else
					GroupID_GroupLK = AvailableGroupLK(0)
					RaisePropertyChanged("GroupID_GroupLK")
				End If
			End If
			RaisePropertyChanged("GroupID_IsChecked")
			RaisePropertyChanged("GroupID_Visible")
			PropertyModified("GroupID_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property GroupID_Visible() As Boolean
		Get
			' Same rules as Activity_Visible, keyed on GroupID.
			Select Case UserCodeCheckVisibility("GroupID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not GroupID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property GroupID_ToolTip() As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("GroupID")
			If toolTipText = "" Then toolTipText = "Enter GroupID"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Boolean fields return False in design mode and when neither ItemModel nor a lookup view
	''' model exists. Having no empty state, these Boolean fields have no IsChecked companion.
	''' </summary>
	<VSEditor("tblActivityPlan", "ProgressPupils")>
	Public Property ProgressPupils() As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			' A loaded ItemModel always wins here, since a Boolean has no missing value that would
			' fall through to the lookup.
			If ItemModel IsNot Nothing Then Return ItemModel.ProgressPupils
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Boolean)("ProgressPupils")
			Return False
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = ItemModel.ProgressPupils
			If ChangePropertyValue(ItemModel.ProgressPupils, value, "ProgressPupils") Then RaisePropertyChanged("ProgressPupils")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("ProgressPupils", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ProgressPupils_Label() As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("ProgressPupils", labelText) Then labelText = EnsembleViewModel.GetTextString("ProgressPupils", "Progress Pupils")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property ProgressPupils_Visible() As Boolean
		Get
			' Under Standard both branches return True, so only a Hidden result or an unrecognised
			' result from UserCodeCheckVisibility hides this field.
			Select Case UserCodeCheckVisibility("ProgressPupils")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ProgressPupils_ToolTip() As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("ProgressPupils")
			If toolTipText = "" Then toolTipText = "Enter ProgressPupils"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Same Boolean pattern as ProgressPupils, against ItemModel.LinkedToTerms.
	''' </summary>
	<VSEditor("tblActivityPlan", "LinkedToTerms")>
	Public Property LinkedToTerms() As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			If ItemModel IsNot Nothing Then Return ItemModel.LinkedToTerms
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Boolean)("LinkedToTerms")
			Return False
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = ItemModel.LinkedToTerms
			If ChangePropertyValue(ItemModel.LinkedToTerms, value, "LinkedToTerms") Then RaisePropertyChanged("LinkedToTerms")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("LinkedToTerms", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LinkedToTerms_Label() As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("LinkedToTerms", labelText) Then labelText = EnsembleViewModel.GetTextString("LinkedToTerms", "Linked To Terms")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property LinkedToTerms_Visible() As Boolean
		Get
			' As with ProgressPupils_Visible, Standard always shows the field.
			Select Case UserCodeCheckVisibility("LinkedToTerms")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property LinkedToTerms_ToolTip() As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("LinkedToTerms")
			If toolTipText = "" Then toolTipText = "Enter LinkedToTerms"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Same Boolean pattern as ProgressPupils, against ItemModel.IgnoreBankHolidays.
	''' </summary>
	<VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
	Public Property IgnoreBankHolidays() As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			If ItemModel IsNot Nothing Then Return ItemModel.IgnoreBankHolidays
			If Me.LKActivityPlanViewModel IsNot Nothing Then Return Me.LKActivityPlanViewModel.GetValue(Of Boolean)("IgnoreBankHolidays")
			Return False
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = ItemModel.IgnoreBankHolidays
			If ChangePropertyValue(ItemModel.IgnoreBankHolidays, value, "IgnoreBankHolidays") Then RaisePropertyChanged("IgnoreBankHolidays")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("IgnoreBankHolidays", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property IgnoreBankHolidays_Label() As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("IgnoreBankHolidays", labelText) Then labelText = EnsembleViewModel.GetTextString("IgnoreBankHolidays", "Ignore Bank Holidays")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property IgnoreBankHolidays_Visible() As Boolean
		Get
			' As with ProgressPupils_Visible, Standard always shows the field.
			Select Case UserCodeCheckVisibility("IgnoreBankHolidays")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Standard
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property IgnoreBankHolidays_ToolTip() As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("IgnoreBankHolidays")
			If toolTipText = "" Then toolTipText = "Enter IgnoreBankHolidays"
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' The child collection of year rows, created in ViewModelInitialisation and filled by
	''' LoadLinkedTables.
	''' </summary>
	Public Property ActivityPlanYearViewModelCollection As ActivityPlanYearViewModelCollection

	''' <summary>
	''' Returns Nothing until the child collection exists. After that it returns whichever year row
	''' that collection holds as current.
	''' </summary>
	Public ReadOnly Property CurrentActivityPlanYearViewModel() As ActivityPlanYearViewModel
		Get
			If Me.ActivityPlanYearViewModelCollection Is Nothing Then Return Nothing
			Return Me.ActivityPlanYearViewModelCollection.CurrentListViewModel
		End Get
	End Property

	Public ReadOnly Property FormWidth() As Integer
		Get
			' UserGetFormWidth is called twice. A positive result is used, and zero or a negative
			' result falls back to 800; FormHeight does the same with 620.
			If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight() As Integer
		Get
			If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
			Return 620
		End Get
	End Property

	Public ReadOnly Property LKActivityPlanViewModel() As LKActivityPlanViewModel
		Get
			' A Nothing LKViewModel gives Nothing, and one of another type raises
			' InvalidCastException. The field getters use this as their fallback source when
			' ItemModel is Nothing.
			Return CType(LKViewModel, LKActivityPlanViewModel)
		End Get
	End Property

	Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
		Get
			' A Nothing-safe pass-through to the collection. ViewModelInitialisation reads it, so
			' ParentCollection must be assigned before that call.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

	Public Sub New(ParentCollection As ActivityPlanViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)
		' Fields are assigned first because ViewModelInitialisation reads ParentCollection through
		' the parent properties. The new instance always becomes
		' ParentCollection.CurrentListViewModel, so ParentCollection must not be Nothing even when
		' Attach is False.
		Me.ParentCollection = ParentCollection
		Me.ItemModel = CType(ItemModel, ActivityPlanModel)
		Me.LKViewModel = LKViewModel
		Me.Attached = Attach
		If Attach Then ParentCollection.vmList.Add(Me)
		ParentCollection.CurrentListViewModel = Me

		'add your own initialisation code to ViewModelInitialisation, NOT here
		ViewModelInitialisation()
	End Sub
	Private Sub ViewModelInitialisation()
		' The toolbar is skipped in design mode. The child year collection gets this instance as
		' its parent, and changes to its vmList are routed to LinkedTable_CollectionChanged.
		SelectedTabIndex = 0
		ItemTypeDsc = "ActivityPlans"

		If Not Bootstrapper.isDesignMode Then
			DefineMenuToolBar()
		End If

		ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection(parentRecordCardViewModel, parentContainerViewModel, Me, True)
		AddHandler ActivityPlanYearViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

	End Sub

	Protected Overrides Sub LoadLinkedTables()

		' Fills the year rows from ItemModel.ActivityPlanYearModels, and does nothing when the
		' child collection has not been created.
		If (ActivityPlanYearViewModelCollection IsNot Nothing) Then ActivityPlanYearViewModelCollection.LoadDependantList(ItemModel.ActivityPlanYearModels)
	End Sub


	Public Function AddActivityPlanYear() As ActivityPlanYearViewModel
		' The model creates the child record. The new view model is built attached to the child
		' collection and takes its ID from the model's ActivityPlanYear key, and the plan itself
		' is marked modified.
		Dim newItemModel = ItemModel.AddActivityPlanYear()
		Dim newViewModel = New ActivityPlanYearViewModel(ActivityPlanYearViewModelCollection, True, newItemModel, Nothing) With {.ID = newItemModel.ActivityPlanYear}
		Modified = True
		Return newViewModel
	End Function

	Protected Overrides Sub InitLookupViewModel()
		' Replaces LKViewModel with a new LKActivityPlanViewModel around a new
		' LKActivityPlanModel, which LKActivityPlanViewModel then returns.
		Dim LKModel = New LKActivityPlanModel()
		Dim newLKViewModel = New LKActivityPlanViewModel()
		newLKViewModel.LKActivityPlanModel = LKModel
		LKViewModel = newLKViewModel
	End Sub

	Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
		Get
			' Whenever a parent collection exists, its list is returned, so m_ServiceTypeLK is
			' read only by an instance without a collection. The setter writes only the local
			' field.
			If (ParentCollection IsNot Nothing) Then Return ParentCollection.ServiceTypeLK
			Return m_ServiceTypeLK
		End Get
		Set(value As List(Of LKServiceTypeViewModel))
			If ChangePropertyValue(m_ServiceTypeLK, value, "") Then RaisePropertyChanged("ServiceType")
		End Set
	End Property

	Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			' GetAvailableLK takes precedence. Otherwise the non-archived entries of ServiceTypeLK
			' are returned: three entries with one archived yield two. The result is Nothing when
			' neither source exists.
			Dim LIst As IEnumerable(Of LKServiceTypeViewModel) = GetAvailableLK(Of LKServiceTypeViewModel)()
			If LIst IsNot Nothing Then Return LIst.ToList()
			If Me.ServiceTypeLK IsNot Nothing Then Return ServiceTypeLK.Where(Function(x) x.Archive = False).ToList()
			Return Nothing
		End Get
	End Property
	Public Property ActivityLK() As List(Of LKActivityViewModel)
		Get
			' Same source rule as ServiceTypeLK: the collection's list first, then m_ActivityLK.
			If (ParentCollection IsNot Nothing) Then Return ParentCollection.ActivityLK
			Return m_ActivityLK
		End Get
		Set(value As List(Of LKActivityViewModel))
			If ChangePropertyValue(m_ActivityLK, value, "") Then RaisePropertyChanged("Activity")
		End Set
	End Property

	Public ReadOnly Property AvailableActivityLK() As List(Of LKActivityViewModel)
		Get
			' Same selection as AvailableServiceTypeLK. Activity_IsChecked takes element 0 of this
			' list as its default.
			Dim LIst As IEnumerable(Of LKActivityViewModel) = GetAvailableLK(Of LKActivityViewModel)()
			If LIst IsNot Nothing Then Return LIst.ToList()
			If Me.ActivityLK IsNot Nothing Then Return ActivityLK.Where(Function(x) x.Archive = False).ToList()
			Return Nothing
		End Get
	End Property
	Public Property GroupLK() As List(Of LKGroupViewModel)
		Get
			' Same source rule as ServiceTypeLK, with m_GroupLK as the local field.
			If (ParentCollection IsNot Nothing) Then Return ParentCollection.GroupLK
			Return m_GroupLK
		End Get
		Set(value As List(Of LKGroupViewModel))
			If ChangePropertyValue(m_GroupLK, value, "") Then RaisePropertyChanged("Group")
		End Set
	End Property

	Public ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
		Get
			' Same selection as AvailableServiceTypeLK. GroupID_IsChecked takes element 0 as its
			' default.
			Dim LIst As IEnumerable(Of LKGroupViewModel) = GetAvailableLK(Of LKGroupViewModel)()
			If LIst IsNot Nothing Then Return LIst.ToList()
			If Me.GroupLK IsNot Nothing Then Return GroupLK.Where(Function(x) x.Archive = False).ToList()
			Return Nothing
		End Get
	End Property
	Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
		Get
			' Same source rule as ServiceTypeLK, with m_AcademicYearLK as the local field.
			If (ParentCollection IsNot Nothing) Then Return ParentCollection.AcademicYearLK
			Return m_AcademicYearLK
		End Get
		Set(value As List(Of LKAcademicYearViewModel))
			If ChangePropertyValue(m_AcademicYearLK, value, "") Then RaisePropertyChanged("AcademicYear")
		End Set
	End Property

	Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
		Get
			' Same selection as AvailableServiceTypeLK, filtering AcademicYearLK by Archive.
			Dim LIst As IEnumerable(Of LKAcademicYearViewModel) = GetAvailableLK(Of LKAcademicYearViewModel)()
			If LIst IsNot Nothing Then Return LIst.ToList()
			If Me.AcademicYearLK IsNot Nothing Then Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList()
			Return Nothing
		End Get
	End Property
	Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
		Get
			' Same source rule as ServiceTypeLK, with m_ActivityRateLK as the local field.
			If (ParentCollection IsNot Nothing) Then Return ParentCollection.ActivityRateLK
			Return m_ActivityRateLK
		End Get
		Set(value As List(Of LKActivityRateViewModel))
			If ChangePropertyValue(m_ActivityRateLK, value, "") Then RaisePropertyChanged("ActivityRate")
		End Set
	End Property

End Class
