' Wraps one row of an event list for binding. Reads and writes of EventDsc and EventID pass
' through to the model held in ItemModelBase, and each field's label, visibility and tooltip come
' from user overrides first. Setting a field updates the model and marks both it and this item as
' modified, and also flags the parent collection when the item is attached. The constructor links
' the item to its collection and, when attaching, appends it to the collection's VmList. The model
' is assigned only after construction, so the getters must cope with it being absent.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Event_SelectMyEventsViewModel
	Inherits ListItemBaseViewModel

	Public ReadOnly Property ParentCollection As Event_SelectMyEventsViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property

	Public Property ItemModel As Models.Event_SelectMyEventsModel
		Get
			Return ItemModelBase
		End Get
		Set(value As Models.Event_SelectMyEventsModel)
			ItemModelBase = value
		End Set
	End Property

	<VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
	Public Property EventDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"
			' Needed because callers assign the model only after the constructor has already run
			' InitialiseViewModel.
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.EventDsc
		End Get
		Set(value As String)
			' A null value is ignored, so the description cannot be set to Nothing through this
			' setter; with no model the call does nothing.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim BeforeValue As String = ItemModel.EventDsc
				' Change notification depends on ChangePropertyValue's result, but the modified
				' flags below are set on every non-null assignment, even one that repeats the
				' current value.
				If ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc") Then RaisePropertyChanged("EventDsc")
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("EventDsc", BeforeValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EventDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			' A user-supplied label wins; otherwise the text comes from XperiosLanguage for key
			' "EventDsc", with "Event" also passed.
			If UserGetLabelDsc("EventDsc", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("EventDsc", "Event")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property EventDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDsc")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							' VB string equality treats Nothing as "", so in View mode a missing
							' or empty description hides the field. For example, ViewMode View
							' with EventDsc Nothing gives False, while any other mode gives True.
							If EventDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EventDsc_ToolTip As String
		Get
			Dim Tip As String = UserDefinedToolTip("EventDsc")
			If Tip = "" Then Tip = "Enter EventDsc"

			Return Tip
		End Get
	End Property

	<VSEditor("tblEvent", "EventID")>
	Public Property EventID As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Nothing converts to the default Guid here, so callers cannot tell a missing model
			' from a default ID.
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.EventID
		End Get
		Set(value As Guid)
			' Guid is a value type, so unlike EventDsc there is no null check on value; only a
			' missing model blocks the update.
			If ItemModel IsNot Nothing Then
				Dim BeforeValue As Guid = ItemModel.EventID
				If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then RaisePropertyChanged("EventID")
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("EventID", BeforeValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EventID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("EventID", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property EventID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EventID_ToolTip As String
		Get
			Dim Tip As String = UserDefinedToolTip("EventID")
			If Tip = "" Then Tip = "Enter EventID"

			Return Tip
		End Get
	End Property

	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			Return ParentCollection?.ParentUpdateableViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			Return ParentCollection?.ParentContainerViewModel
		End Get
	End Property

	Public Sub New(ByVal ParentCollection As Event_SelectMyEventsViewModelCollection, ByVal Attach As Boolean)
		MyBase.New()

		If Not Bootstrapper.IsDesignMode Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Attaching is what inserts the item into the collection; the collection's Add and
			' LoadListAsync rely on this rather than adding the item themselves.
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If
		Me.ItemTypeDsc = "Event_SelectMyEventss"

		' This runs before callers' With initializers assign ItemModel.
		InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

	Public Shared ReadOnly Property Event_SelectMyEventsViewModel_DesignMode() As Event_SelectMyEventsViewModel
		Get
			Dim Event_SelectMyEventsVm As New Event_SelectMyEventsViewModel(New Event_SelectMyEventsViewModelCollection, True)
			Dim Event_SelectMyEventsMd As New Models.Event_SelectMyEventsModel
			Event_SelectMyEventsVm.ItemModelBase = Event_SelectMyEventsMd
			Return Event_SelectMyEventsVm
		End Get
	End Property


End Class
