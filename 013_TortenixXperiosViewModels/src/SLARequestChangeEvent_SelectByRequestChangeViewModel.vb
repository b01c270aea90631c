' A list-item view model that wraps one SLARequestChangeEvent_SelectByRequestChangeModel row and
' exposes each of its columns to data binding as a value property plus matching _Label, _Visible
' and _ToolTip properties, with an extra _Formatted text for the event date. Value getters read
' straight from ItemModel. Value setters write through ChangePropertyValue, raise change
' notifications, and flag the model, this item and an attached parent collection as modified
' before reporting the old value through PropertyModified. Labels, visibility and tooltips each
' ask an overridable user hook first and fall back to built-in text or rules. The parent
' collection supplies the container and updateable view models, and the constructor links the item
' to that collection before initialising menus.
Option Explicit On

Imports System
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Threading

Partial Public Class SLARequestChangeEvent_SelectByRequestChangeViewModel
	Inherits ListItemBaseViewModel
	''' <summary>
	''' Casts the base class's untyped ParentListCollection to the typed collection; it stays
	''' Nothing when the item was built in design mode, because the constructor skips that
	''' assignment then.
	''' </summary>
	Public ReadOnly Property ParentCollection As SLARequestChangeEvent_SelectByRequestChangeViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property

	''' <summary>
	''' Shadows the base ItemModel with a typed view of ItemModelBase, so every column property
	''' below reads and writes that single stored model.
	''' </summary>
	Public Shadows Property ItemModel As SLARequestChangeEvent_SelectByRequestChangeModel
		Get
			Return MyBase.ItemModelBase
		End Get
		Set(Value As SLARequestChangeEvent_SelectByRequestChangeModel)
			Me.ItemModelBase = Value
		End Set
	End Property

	' "ContactID" Default is "00000000-0000-0000-0000-000000000000"
	<VSEditor("tblSLARequestChangeEvent","ContactID")>
	Public Property ContactID As Guid
		Get
			' In the designer no real model exists, so each getter returns a placeholder value
			' instead of touching ItemModel.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Returning Nothing from a Guid property yields Guid.Empty, so callers cannot tell
				' a missing model from an unset ContactID.
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.ContactID
				End If
			End If
		End Get
		Set
			' Assigning while no model is attached does nothing at all: no notification and no
			' modified flags are set.
			If ItemModel Is Nothing = False Then
				Dim oldValue As Guid = ItemModel.ContactID
				' The notification is raised only when ChangePropertyValue reports that the stored
				' value really changed.
				If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") Then
					RaisePropertyChanged("ContactID")
				End If
				' These flags are set even when the value was unchanged, so assigning the same
				' ContactID still marks the model, the item and an attached parent collection as
				' modified.
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				' oldValue was captured before ChangePropertyValue ran, so PropertyModified
				' receives the value from before this assignment.
				PropertyModified("ContactID", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ContactID_Label As String
		Get
			Dim LabelDsc As String = ""
			' UserGetLabelDsc can fill LabelDsc and return True to override the caption; otherwise
			' the caption comes from XperiosLanguage under the key "ContactID", with "Contact ID"
			' as the fallback text.
			If UserGetLabelDsc("ContactID", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			' The user hook can force Hide or Show; SystemDecides applies built-in rules, and for
			' this key column both view modes resolve to visible.
			Select Case UserCodeCheckVisibility("ContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						Return True
					Else
						Return True
					End If
			End Select
			' Reached only when the hook returns a value other than the three handled cases, which
			' hides the field.
			Return False
		End Get
	End Property

	Public Readonly Property ContactID_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("ContactID")
			' In Visual Basic, Nothing compares equal to "", so a hook that returns Nothing also
			' falls back to the default "Enter ..." prompt.
			If Result = "" Then
				Result = "Enter ContactID"
			End If
			Return Result

		End Get
	End Property


	Public ReadOnly Property EventDateTime_Formatted As String
		Get
			Dim LabelDsc As String = ""
			If UserGetFormattedValue("EventDateTime", LabelDsc) = False Then
				' Formats the date with the current UI culture as a two-digit day, an abbreviated
				' month name and a two-digit year, so the month name follows the user's interface
				' language.
				LabelDsc = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
			End If
			Return LabelDsc
		End Get
	End Property

	' "EventDateTime" Default is "01-Jan-2000"
	<VSEditor("tblSLARequestChangeEvent","EventDateTime")>
	Public Property EventDateTime As Date
		Get
			If Bootstrapper.IsDesignMode Then
				' The string is converted implicitly to a Date, so the designer shows a fixed
				' sample date.
				Return "01-Jan-2000"
			Else
				If ItemModel Is Nothing Then
					' Nothing for a Date is Date.MinValue, which EventDateTime_Visible treats as
					' "no date" in form view.
					Return Nothing
				Else
					Return ItemModel.EventDateTime
				End If
			End If
		End Get
		Set
			If ItemModel Is Nothing = False Then
				Dim oldValue As Date = ItemModel.EventDateTime
				If ChangePropertyValue(ItemModel.EventDateTime, Value, "EventDateTime") Then
					RaisePropertyChanged("EventDateTime")
					' EventDateTime_Formatted is derived from EventDateTime, so it is notified
					' too; without this a bound formatted text box would keep showing the old
					' date.
					RaisePropertyChanged("EventDateTime_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("EventDateTime", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EventDateTime_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("EventDateTime", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property EventDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' In form view an unset date is hidden: with no model, the getter returns
						' Date.MinValue, so this comparison is False. Any real date shows the
						' field, and list views always show it.
						Return (EventDateTime <> Date.MinValue)
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property EventDateTime_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("EventDateTime")
			If Result = "" Then
				Result = "Enter EventDateTime"
			End If
			Return Result

		End Get
	End Property


	' "EventDetail" Default is Nothing
	<VSEditor("tblSLARequestChangeEvent","EventDetail", MaxLength := 4000)>
	Public Property EventDetail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(EventDetail Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.EventDetail
				End If
			End If
		End Get
		Set
			' String setters ignore Nothing entirely, so binding a cleared control that sends
			' Nothing leaves EventDetail unchanged and raises no notification or modified flag; an
			' empty string does go through.
			If Value IsNot Nothing Then
				If ItemModel Is Nothing = False Then
					Dim oldValue As String = ItemModel.EventDetail
					If ChangePropertyValue(ItemModel.EventDetail, Value, "EventDetail") Then
						RaisePropertyChanged("EventDetail")
					End If
					ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					Modified = True
					PropertyModified("EventDetail", oldValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property EventDetail_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("EventDetail", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("EventDetail", "Event Detail")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property EventDetail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDetail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Because Nothing = "" is True in Visual Basic, both a Nothing detail and
						' an empty detail hide the field in form view.
						Return (EventDetail <> "")
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property EventDetail_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("EventDetail")
			If Result = "" Then
				Result = "Enter EventDetail"
			End If
			Return Result

		End Get
	End Property


	' "EventType" Default is Nothing
	<VSEditor("tblSLARequestChangeEvent","EventType", MaxLength := 1)>
	Public Property EventType As String
		Get
			' Design-mode placeholder text; note that the VSEditor attribute caps real EventType
			' values at one character.
			If Bootstrapper.IsDesignMode Then
				Return "(EventType Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.EventType
				End If
			End If
		End Get
		Set
			' Same Nothing guard as EventDetail: only non-Nothing strings reach the model.
			If Value IsNot Nothing Then
				If ItemModel Is Nothing = False Then
					Dim oldValue As String = ItemModel.EventType
					If ChangePropertyValue(ItemModel.EventType, Value, "EventType") Then
						RaisePropertyChanged("EventType")
					End If
					ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					Modified = True
					PropertyModified("EventType", oldValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property EventType_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("EventType", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("EventType", "Event Type")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property EventType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Form view hides an empty or Nothing EventType, while other view modes
						' always show it.
						Return (EventType <> "")
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property EventType_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("EventType")
			If Result = "" Then
				Result = "Enter EventType"
			End If
			Return Result

		End Get
	End Property


	' "FirstName" Default is Nothing
	<VSEditor("tblContact","FirstName", MaxLength := 30)>
	Public Property FirstName As String
		Get
			' Unlike the event columns, the VSEditor attribute maps FirstName to tblContact, and
			' it is stored on the same ItemModel as the event fields.
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.FirstName
				End If
			End If
		End Get
		Set
			' A Nothing first name is ignored, so clearing must be done with an empty string.
			If Value IsNot Nothing Then
				If ItemModel Is Nothing = False Then
					Dim oldValue As String = ItemModel.FirstName
					If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") Then
						RaisePropertyChanged("FirstName")
					End If
					ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					Modified = True
					PropertyModified("FirstName", oldValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property FirstName_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("FirstName", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Hidden in form view when FirstName is empty or Nothing.
						Return (FirstName <> "")
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property FirstName_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("FirstName")
			If Result = "" Then
				Result = "Enter FirstName"
			End If
			Return Result

		End Get
	End Property


	' "LastName" Default is Nothing
	<VSEditor("tblContact","LastName", MaxLength := 30)>
	Public Property LastName As String
		Get
			' Design-mode placeholder; outside design mode a missing model yields Nothing, which
			' the visibility rule below treats as empty.
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.LastName
				End If
			End If
		End Get
		Set
			' Same Nothing guard as the other string columns.
			If Value IsNot Nothing Then
				If ItemModel Is Nothing = False Then
					Dim oldValue As String = ItemModel.LastName
					If ChangePropertyValue(ItemModel.LastName, Value, "LastName") Then
						RaisePropertyChanged("LastName")
					End If
					ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					Modified = True
					PropertyModified("LastName", oldValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property LastName_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("LastName", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Hidden in form view when LastName is empty or Nothing.
						Return (LastName <> "")
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property LastName_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("LastName")
			If Result = "" Then
				Result = "Enter LastName"
			End If
			Return Result

		End Get
	End Property


	' "SLARequestChange" Default is "00000000-0000-0000-0000-000000000000"
	<VSEditor("tblSLARequestChangeEvent","SLARequestChange")>
	Public Property SLARequestChange As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel Is Nothing Then
					' With no model this is Guid.Empty, the same value the design-mode branch
					' returns.
					Return Nothing
				Else
					Return ItemModel.SLARequestChange
				End If
			End If
		End Get
		Set
			' Guid setters have no value guard, so assigning Guid.Empty is written through like
			' any other value.
			If ItemModel Is Nothing = False Then
				Dim oldValue As Guid = ItemModel.SLARequestChange
				If ChangePropertyValue(ItemModel.SLARequestChange, Value, "SLARequestChange") Then
					RaisePropertyChanged("SLARequestChange")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("SLARequestChange", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SLARequestChange_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("SLARequestChange", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property SLARequestChange_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SLARequestChange")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Under SystemDecides this key column is visible in every view mode, even
						' when it holds Guid.Empty.
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property SLARequestChange_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("SLARequestChange")
			If Result = "" Then
				Result = "Enter SLARequestChange"
			End If
			Return Result

		End Get
	End Property


	' "SLARequestEvent" Default is "00000000-0000-0000-0000-000000000000"
	<VSEditor("tblSLARequestChangeEvent","SLARequestEvent")>
	Public Property SLARequestEvent As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.SLARequestEvent
				End If
			End If
		End Get
		Set
			' Same write-through and modified-flag sequence as the other Guid columns.
			If ItemModel Is Nothing = False Then
				Dim oldValue As Guid = ItemModel.SLARequestEvent
				If ChangePropertyValue(ItemModel.SLARequestEvent, Value, "SLARequestEvent") Then
					RaisePropertyChanged("SLARequestEvent")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("SLARequestEvent", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SLARequestEvent_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("SLARequestEvent", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("SLARequestEvent", "SLARequest Event")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property SLARequestEvent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SLARequestEvent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
						' Like SLARequestChange, this column is always visible under
						' SystemDecides.
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public Readonly Property SLARequestEvent_ToolTip As String
		Get
			Dim Result As String = UserDefinedToolTip("SLARequestEvent")
			If Result = "" Then
				Result = "Enter SLARequestEvent"
			End If
			Return Result

		End Get
	End Property


	''' <summary>
	''' Returns Nothing instead of failing when the item has no parent collection, as with items
	''' built in design mode.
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

	''' <summary>
	''' Forwards to the parent collection's container view model, with the same Nothing guard as
	''' ParentUpdateableViewModel.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property

	Public Sub New(ParentCollection As SLARequestChangeEvent_SelectByRequestChangeViewModelCollection, Attach As Boolean)
		' In design mode the item is not linked to the collection and Attached is left as it is,
		' so ParentCollection stays Nothing.
		If Bootstrapper.IsDesignMode = False Then
			MyBase.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' An attached item registers itself in the collection's VmList here, so each call with
			' Attach = True adds one more entry to that list.
			If Attach Then Me.ParentCollection.VmList.Add(Me)
		End If
		' The type description, InitialiseViewModel and DefineMenuToolBar run in both modes. They
		' run after the collection link is set, so they see the parent collection already in
		' place.
		ItemTypeDsc = "SLARequestChangeEvent_SelectByRequestChanges"
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub


	Public Shared ReadOnly Property SLARequestChangeEvent_SelectByRequestChangeViewModel_DesignMode As SLARequestChangeEvent_SelectByRequestChangeViewModel
		Get
			' Each read builds a new empty collection, a new item attached to it and a new empty
			' model, so design-time callers never share one instance.
			Dim ItemVm As New SLARequestChangeEvent_SelectByRequestChangeViewModel(New SLARequestChangeEvent_SelectByRequestChangeViewModelCollection(), True)
			Dim designModel As New SLARequestChangeEvent_SelectByRequestChangeModel()
			ItemVm.ItemModelBase = designModel
			Return ItemVm
		End Get
	End Property


End Class
