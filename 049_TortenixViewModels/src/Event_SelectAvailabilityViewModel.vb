' Wraps the availability rows returned for one event in bindable view models. GetItems fetches the
' rows through EventProxy and passes the reply to LoadList, which rebuilds vmList with one
' attached item view model per model row; each item's constructor adds that item to the
' collection. Each item exposes the row's fields as properties whose getters read through
' ItemModel and whose setters flag the model, the item and, when attached, the parent collection
' as modified. The Label, Visible and ToolTip properties for each field check user overrides first
' and fall back to built-in defaults. Design-mode members return fixed sample values and do not
' touch a model.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Imports Zendevio.Models
Imports Zendevio.DataProxy

Imports Tortenix.Core.ViewModels

''' <summary>
''' Holds the list of availability item view models and the parent links that items reach through
''' their ParentCollection property.
''' </summary>
Public Class Event_SelectAvailabilityViewModelCollection
	Inherits ListBaseViewModelCollection(Of Event_SelectAvailabilityViewModel)

#Region "ViewModelCollection Constructors and Initialization"
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Used when there is no record card: both parent links are cleared and the collection is
	''' marked as not a dependency view model, so only the container link is set.
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		ParentRecordCardViewModel = Nothing
		ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

	''' <summary>
	''' When ParentViewModel is omitted, the record card also serves as the parent view model.
	''' ParentViewModel is then Nothing only if the record card itself is Nothing.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub
#End Region

#Region "Database Access Methods "
#Region "Load List"
	''' <summary>
	''' Replaces the whole list from a server reply. It clears vmList, builds one view model per
	''' returned model and raises change notifications for both the full list and the filtered list
	''' so bound views rebind.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Event_SelectAvailabilityModel))
		' Load Event_SelectAvailabilityViewModel collection from Event_SelectAvailabilityModel collection
		If ServerReply.Success Then
			' Clear Down Existing Model Object
			vmList.Clear()

			' Transfer Event_SelectAvailabilitys
			For Each itm In ServerReply.ModelList
				' The constructor with Attach True adds the new item to vmList, so the loop needs
				' no explicit Add. The With initializer assigns ItemModel only after the
				' constructor has run.
				Dim vm As New Event_SelectAvailabilityViewModel(Me, True) With {.ItemModel = itm}
			Next
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		' This check runs whether or not the reply succeeded. On failure vmList keeps its previous
		' items, and SetSelected is still called if any exist.
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
	End Sub
#End Region

#End Region

	''' <summary>
	''' The returned view model has already added itself to this collection's vmList in its
	''' constructor, so callers must not add it a second time or it will appear twice.
	''' </summary>
	Public Function Add(Event_SelectAvailabilityModel As Event_SelectAvailabilityModel) As Event_SelectAvailabilityViewModel
		Dim Event_SelectAvailabilityVM = New Event_SelectAvailabilityViewModel(Me, True) With {.ItemModel = Event_SelectAvailabilityModel}
		Return Event_SelectAvailabilityVM
	End Function

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
	End Sub

#Region "Design Methods"

	Public Shared ReadOnly Property Event_SelectAvailabilityViewModelCollection_DesignMode As Event_SelectAvailabilityViewModelCollection
		Get
			Dim viewmodelCollection = New Event_SelectAvailabilityViewModelCollection(Nothing)
			' The item is added by hand here because, in design mode, the item constructor skips
			' attaching itself to any collection.
			viewmodelCollection.vmList.Add(Event_SelectAvailabilityViewModel.Event_SelectAvailabilityViewModel_DesignMode)
			Return viewmodelCollection
		End Get
	End Property
#End Region

#Region "Event_SelectAvailability Lookup Management"

	''' <summary>
	''' Fetches the availability rows for EventID, loads them into this collection and returns the
	''' raw reply so the caller can check Success. A failed reply leaves the current list in place.
	''' </summary>
	Public Async Function GetItems(EventID As Guid) As Task(Of ServerModelListReplyContext(Of Event_SelectAvailabilityModel))
		Dim ServerReply As ServerModelListReplyContext(Of Event_SelectAvailabilityModel)

		Dim daEvent_SelectAvailability = New EventProxy
		ServerReply = Await daEvent_SelectAvailability.SelectAvailabilityAsync(EventID, False)
		LoadList(ServerReply)

		Return ServerReply
	End Function
#End Region

	''' <summary>
	''' Completes at once with True because this collection has no lookup lists to load.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		' Load Event_SelectAvailability Lookups
		Return Await Task.FromResult(True)
	End Function

End Class

''' <summary>
''' One bindable row of event availability. Each field follows the same pattern: a value property
''' backed by ItemModel, plus Label, Visible and ToolTip properties that the view binds to.
''' </summary>
Public Class Event_SelectAvailabilityViewModel
	Inherits ListItemBaseViewModel

#Region "Event_SelectAvailabilityViewModel - Initialisation"

	''' <summary>
	''' Provides Access to Parent ViewModel Collection
	''' </summary>
	Public Property ParentCollection As Event_SelectAvailabilityViewModelCollection

#End Region

#Region "Event_SelectAvailability Model"
	''' <summary>
	''' ItemModel provides access to ItemModelBase, cast to the Event_SelectAvailabilityModel Model Sub-System
	''' </summary>
	Public Shadows Property ItemModel As Event_SelectAvailabilityModel
		Get
			' The model is stored in the base class's ItemModelBase, so base-class code and this
			' typed property share the same object.
			Return ItemModelBase
		End Get
		Set(value As Event_SelectAvailabilityModel)
			ItemModelBase = value
		End Set
	End Property

#End Region

#Region "Event_SelectAvailability Child Properties"
#Region "EventID Property"
	''' <summary>
	''' Property EventID As Event_SelectAvailabilityModel.EventID - Event ID 
	''' </summary>
	<VSEditor("tblEvent", "EventID")>
	Public Property EventID As Guid
		Get
			' In design mode every field getter returns a fixed sample value, so a designer can
			' render the row without any model assigned.
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If Not ItemModel Is Nothing Then
				Return ItemModel.EventID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			' ItemModel must be assigned before any setter runs, because each setter reads it
			' without a null check. A change notification is raised only when ChangePropertyValue
			' reports a change, but the model and the item are marked modified even when the value
			' is the same.
			Dim oldValue = ItemModel.EventID
			If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then
				RaisePropertyChanged("EventID")
			End If
			ItemModel.MarkAsModified()
			' Only attached items pass the modified flag up to the parent collection. An item
			' built with Attach False still sets its own Modified flag.
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			' The value captured before the change is passed on, so PropertyModified receives both
			' the old value and the property name.
			PropertyModified("EventID", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property EventID_Label As String
		Get
			Dim Descr As String = ""
			' A user-defined label, returned through Descr, takes precedence. Otherwise
			' GetTextString looks up the text by the field key, with the given English text as the
			' default.
			If Not UserGetLabelDsc("EventID", Descr) Then
				Descr = GetTextString("EventID", "Event ID")
			End If
			Return Descr
		End Get
	End Property

	Public ReadOnly Property EventID_Visible As Boolean
		Get
			' Hide and Show force the result. Normal applies the per-field rule. Any other value
			' falls through to the final Return False.
			Select Case UserCodeCheckVisibility("EventID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventID_ToolTip As String
		Get
			' An empty user tooltip means none is defined, and the generic "Enter" prompt is used.
			' VB string equality also treats a Nothing result as equal to "".
			Dim ToolTip As String = UserDefinedToolTip("EventID")
			If ToolTip = "" Then
				ToolTip = "Enter EventID"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#Region "Capacity Property"
	''' <summary>
	''' Property Capacity As Event_SelectAvailabilityModel.Capacity - Capacity 
	''' </summary>
	<VSEditor("tblEvent", "Capacity")>
	Public Property Capacity As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If Not ItemModel Is Nothing Then
				Return ItemModel.Capacity
			Else
				' Nothing converts to 0 for an Integer property, so a missing model reads as zero
				' capacity.
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			Dim oldValue = ItemModel.Capacity
			If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then
				RaisePropertyChanged("Capacity")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			PropertyModified("Capacity", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property Capacity_Label As String
		Get
			Dim Descr As String = ""
			If Not UserGetLabelDsc("Capacity", Descr) Then
				Descr = GetTextString("Capacity", "Capacity")
			End If
			Return Descr
		End Get
	End Property

	Public ReadOnly Property Capacity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Capacity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A zero capacity is hidden only in View mode. For example, Capacity 0 in
						' View mode returns False, while the same value in any other view mode
						' returns True so the user can still edit it.
						If Capacity = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Capacity_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Capacity")
			If ToolTip = "" Then
				ToolTip = "Enter Capacity"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#Region "Threshold Property"
	''' <summary>
	''' Property Threshold As Event_SelectAvailabilityModel.Threshold - Threshold (max value) 
	''' </summary>
	<VSEditor("tblEvent", "Threshold")>
	Public Property Threshold As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If Not ItemModel Is Nothing Then
				Return ItemModel.Threshold
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			Dim oldValue = ItemModel.Threshold
			If ChangePropertyValue(ItemModel.Threshold, value, "Threshold") Then
				RaisePropertyChanged("Threshold")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			PropertyModified("Threshold", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property Threshold_Label As String
		Get
			Dim Descr As String = ""
			If Not UserGetLabelDsc("Threshold", Descr) Then
				Descr = GetTextString("Threshold", "Threshold")
			End If
			Return Descr
		End Get
	End Property

	Public ReadOnly Property Threshold_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Threshold")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Follows the same rule as Capacity: in View mode a Threshold of 0 hides
						' the field.
						If Threshold = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Threshold_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Threshold")
			If ToolTip = "" Then
				ToolTip = "Enter Threshold"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#Region "OverCapacityOption Property"
	''' <summary>
	''' Property OverCapacityOption As Event_SelectAvailabilityModel.OverCapacityOption - Over Capacity Option 
	''' </summary>
	<VSEditor("tblEvent", "OverCapacityOption")>
	Public Property OverCapacityOption As Byte
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If Not ItemModel Is Nothing Then
				Return ItemModel.OverCapacityOption
			Else
				Return Nothing
			End If
		End Get
		Set(value As Byte)
			Dim oldValue = ItemModel.OverCapacityOption
			If ChangePropertyValue(ItemModel.OverCapacityOption, value, "OverCapacityOption") Then
				RaisePropertyChanged("OverCapacityOption")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			PropertyModified("OverCapacityOption", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property OverCapacityOption_Label As String
		Get
			Dim Descr As String = ""
			If Not UserGetLabelDsc("OverCapacityOption", Descr) Then
				Descr = GetTextString("OverCapacityOption", "Over Capacity Option")
			End If
			Return Descr
		End Get
	End Property

	Public ReadOnly Property OverCapacityOption_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OverCapacityOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property OverCapacityOption_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("OverCapacityOption")
			If ToolTip = "" Then
				ToolTip = "Enter OverCapacityOption"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#Region "ActiveDelegateCount Property"
	''' <summary>
	''' Property ActiveDelegateCount As Event_SelectAvailabilityModel.ActiveDelegateCount - Number of Delegates who are Active on Waiting List 
	''' </summary>
	<VSEditor("", "ActiveDelegateCount")>
	Public Property ActiveDelegateCount As Integer?
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If Not ItemModel Is Nothing Then
				' A missing count stays Nothing rather than becoming 0, so the nullable property
				' keeps "no value" apart from an actual zero.
				If ItemModel.ActiveDelegateCount.HasValue Then
					Return ItemModel.ActiveDelegateCount
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer?)
			Dim oldValue = ItemModel.ActiveDelegateCount
			If ChangePropertyValue(ItemModel.ActiveDelegateCount, value, "ActiveDelegateCount") Then
				RaisePropertyChanged("ActiveDelegateCount")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			PropertyModified("ActiveDelegateCount", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property ActiveDelegateCount_Label As String
		Get
			Dim Descr As String = ""
			If Not UserGetLabelDsc("ActiveDelegateCount", Descr) Then
				Descr = GetTextString("ActiveDelegateCount", "Active Delegate Count")
			End If
			Return Descr
		End Get
	End Property
	''' <summary>
	''' Checked means the count has a value. Unchecking clears the count; checking leaves the value
	''' as it is, so the box turns checked only once a value is set some other way.
	''' </summary>
	Public Property ActiveDelegateCount_IsChecked As Boolean
		Get
			Return ActiveDelegateCount.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue = ActiveDelegateCount.HasValue
			If value Then
				' Not Available
			Else
				' This goes through the ActiveDelegateCount setter, so clearing the value also
				' marks the model, the item and any attached parent as modified.
				ActiveDelegateCount = Nothing
			End If
			RaisePropertyChanged("ActiveDelegateCount_IsChecked")
			' Visible is notified as well because clearing the count can change the View-mode
			' visibility result.
			RaisePropertyChanged("ActiveDelegateCount_Visible")
			PropertyModified("ActiveDelegateCount_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ActiveDelegateCount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActiveDelegateCount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' When the count is Nothing, the nullable comparison with 0 yields
						' Nothing, which If treats as False. A missing count therefore reaches the
						' Else branch and the field stays visible; only an actual 0 hides it in
						' View mode.
						If ActiveDelegateCount = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ActiveDelegateCount_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("ActiveDelegateCount")
			If ToolTip = "" Then
				ToolTip = "Enter ActiveDelegateCount"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#Region "WaitingDelegateCount Property"
	''' <summary>
	''' Property WaitingDelegateCount As Event_SelectAvailabilityModel.WaitingDelegateCount - Number of students who are awaiting 
	''' </summary>
	<VSEditor("", "WaitingDelegateCount")>
	Public Property WaitingDelegateCount As Integer?
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If Not ItemModel Is Nothing Then
				If ItemModel.WaitingDelegateCount.HasValue Then
					Return ItemModel.WaitingDelegateCount
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer?)
			Dim oldValue = ItemModel.WaitingDelegateCount
			If ChangePropertyValue(ItemModel.WaitingDelegateCount, value, "WaitingDelegateCount") Then
				RaisePropertyChanged("WaitingDelegateCount")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			MyBase.Modified = True
			PropertyModified("WaitingDelegateCount", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property WaitingDelegateCount_Label As String
		Get
			Dim Descr As String = ""
			If Not UserGetLabelDsc("WaitingDelegateCount", Descr) Then
				Descr = GetTextString("WaitingDelegateCount", "Waiting Delegate Count")
			End If
			Return Descr
		End Get
	End Property
	Public Property WaitingDelegateCount_IsChecked As Boolean
		Get
			Return WaitingDelegateCount.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue = WaitingDelegateCount.HasValue
			If value Then
				' Not Available
			Else
				' This clears the count through its own setter, so the same modified flags are
				' raised as for a direct edit.
				WaitingDelegateCount = Nothing
			End If
			RaisePropertyChanged("WaitingDelegateCount_IsChecked")
			RaisePropertyChanged("WaitingDelegateCount_Visible")
			PropertyModified("WaitingDelegateCount_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property WaitingDelegateCount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("WaitingDelegateCount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Normal
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Follows the same nullable rule as ActiveDelegateCount: a count of
						' Nothing stays visible in View mode, and only an actual 0 is hidden.
						If WaitingDelegateCount = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property WaitingDelegateCount_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("WaitingDelegateCount")
			If ToolTip = "" Then
				ToolTip = "Enter WaitingDelegateCount"
			End If
			Return ToolTip
		End Get
	End Property
#End Region
#End Region

#Region "Form/Form Control Sizing Properties"
	Public ReadOnly Property FormWidth As Integer
		Get
			' A positive user width wins. Otherwise the default applies; for example, a stored
			' width of 0 or -1 gives 800.
			If MyBase.UserGetFormWidth > 0 Then
				Return MyBase.UserGetFormWidth
			End If
			Return 800
		End Get
	End Property
	Public ReadOnly Property FormHeight As Integer
		Get
			' A positive user height wins; otherwise the height defaults to 300.
			If MyBase.UserGetFormHeight > 0 Then
				Return MyBase.UserGetFormHeight
			End If
			Return 300
		End Get
	End Property
#End Region

#Region "ParentViewModel Methods"

	''' <summary>
	''' Provides Access to the ParentRecordCardViewModel within the Parent ViewModel Collection
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			' ParentCollection is Nothing for items built in design mode, because the constructor
			' skips assigning it there, so both parent accessors return Nothing for those items.
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property
	''' <summary>
	''' Provides Access to the ParentContainerViewModel within the Parent ViewModel Collection
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region

#Region "EventID_SelectAvailabilityViewModel "


#Region "ViewModel Initialization"

	''' <summary>
	''' Outside design mode this stores the parent collection and the attach flag, and when Attach
	''' is True it appends the item to the parent's vmList. A Nothing ParentCollection with Attach
	''' True would therefore fail at the Add call.
	''' </summary>
	Public Sub New(ParentCollection As Event_SelectAvailabilityViewModelCollection, Attach As Boolean)
		MyBase.New()
		If Bootstrapper.isDesignMode Then
			' Do Nothing
		Else
			Me.ParentCollection = ParentCollection
			Attached = Attach
			If Attach Then
				Me.ParentCollection.vmList.Add(Me)
			End If
		End If
		ViewModelInitialisation()
	End Sub

	''' <summary>
	''' Runs for every construction, design mode included, so the tab index and item type
	''' description are always set before the design-mode early return.
	''' </summary>
	Private Sub ViewModelInitialisation()
		SelectedTabIndex = 0
		ItemTypeDsc = "Event_SelectAvailabilitys"

		' Due to initialisation sequence - Design Mode Check required for DefineMenuToolBar.
		If Bootstrapper.isDesignMode Then
			Return
		End If
		DefineMenuToolBar()
	End Sub

	Public Shared ReadOnly Property Event_SelectAvailabilityViewModel_DesignMode As Event_SelectAvailabilityViewModel
		Get
			' Because the constructor ignores the collection in design mode, the new empty
			' collection passed here stays unconnected to the item. Since every getter returns
			' fixed values in design mode, the blank model is never read.
			Dim Event_SelectAvailabilityVM = New Event_SelectAvailabilityViewModel(New Event_SelectAvailabilityViewModelCollection(), True)
			Dim itm = New Event_SelectAvailabilityModel

			Event_SelectAvailabilityVM.ItemModel = itm
			Return Event_SelectAvailabilityVM
		End Get
	End Property


#End Region

#End Region
End Class
