' Wraps one EventDelegate_SelectEvalueesByTeacherModel row as a list item view model and exposes
' its contact, event, delegate, pupil and name fields to a bound UI. Each field follows one
' pattern: a value property that reads and writes ItemModel, plus Label, Visible and ToolTip
' properties whose text and visibility come from user settings held in the base class. The two
' nullable GUIDs also get an IsChecked property. Every value setter passes its change through
' ChangePropertyValue, raises change notifications, and marks the model and the item as modified,
' and also the parent collection when the item is attached. It then reports the old value to
' PropertyModified. The constructor links each item to its collection, and parent container
' lookups go through that collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class EventDelegate_SelectEvalueesByTeacherViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' Converts the base ParentListCollection to the typed collection; a design-mode item never has
	''' it set by the constructor.
	''' </summary>
	Public ReadOnly Property ParentCollection As EventDelegate_SelectEvalueesByTeacherViewModelCollection
		Get
			Return MyBase.ParentListCollection
		End Get
	End Property

#Region "Model Properties"

	''' <summary>
	''' Typed view over ItemModelBase: the getter casts with CType, so a base model of another type
	''' raises InvalidCastException, and the setter writes straight to the base so both views refer
	''' to the same model.
	''' </summary>
	Public Shadows Property ItemModel As EventDelegate_SelectEvalueesByTeacherModel
		Get
			If MyBase.ItemModelBase Is Nothing Then
				Return Nothing
			Else
				Return CType(MyBase.ItemModelBase, EventDelegate_SelectEvalueesByTeacherModel)
			End If
		End Get
		Set(value As EventDelegate_SelectEvalueesByTeacherModel)
			MyBase.ItemModelBase = value
		End Set
	End Property
#End Region 'Properties

#Region "Add Properties"

#Region "Other Non-Persisted Properties"

#End Region 'Other Non-Persisted Properties

#End Region 'Add Properties

#Region "View Model Properties"

#Region "ContactID Property"
	''' <summary>
	''' Nullable GUID: the getter yields Nothing when there is no model or the model holds no value,
	''' and returns a fixed GUID in design mode so designers can render without a model.
	''' </summary>
	<VSEditor("", "ContactID")>
	Public Property ContactID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			If ItemModel.ContactID.HasValue Then
				Return ItemModel.ContactID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' With no model the assignment is dropped silently, with no notification and no
			' modified flag.
			If ItemModel Is Nothing Then Return
			Dim oldVal As Guid? = ItemModel.ContactID
			' ChangePropertyValue reports whether the stored value actually differed, and only
			' then are notifications raised; the modified bookkeeping below runs on every
			' assignment, so writing the same value again still marks the item dirty.
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.ContactID, value, "ContactID")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(ContactID))
				' ContactID_Visible depends on whether ContactID has a value in view-only view
				' mode, so it is re-raised with the value.
				RaisePropertyChanged("ContactID_Visible")
			End If
			ItemModel.MarkAsModified()
			' Only an item attached to its collection passes the dirty flag up to the list; a
			' detached item marks only itself.
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			' oldVal was captured before ChangePropertyValue overwrote the model field, so the
			' base receives the pre-edit value.
			MyBase.PropertyModified(NameOf(ContactID), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property ContactID_Label As String
		Get
			Dim caption As String = ""
			' A user-defined caption takes priority; otherwise the language lookup uses the field
			' key with an English fallback, for example "Contact ID".
			If MyBase.UserGetLabelDsc(NameOf(ContactID), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	''' <summary>
	''' The checked state mirrors whether ContactID currently holds a value.
	''' </summary>
	Public Property ContactID_IsChecked As Boolean
		Get
			Return ContactID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldVal = ContactID.HasValue
			If Not value Then
				ContactID = Nothing
			Else
				ContactID = Nothing
			End If
			RaisePropertyChanged("ContactID_IsChecked")
			RaisePropertyChanged("ContactID_Visible")
			MyBase.PropertyModified("ContactID_IsChecked", oldVal, True)
		End Set
	End Property


	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			' The user visibility code decides: hidden gives False and visible gives True.
			' view_only shows the field while editing, but in view mode only when ContactID has a
			' value. Any other code falls through to the final False.
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(ContactID))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						'return false if no value
						If Not ContactID.HasValue Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ContactID_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(ContactID))
			' A blank user-defined tooltip falls back to the fixed prompt "Enter ContactID".
			If result = "" Then result = "Enter ContactID"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'ContactID Property

#Region "EventDelegate Property"
	''' <summary>
	''' Non-nullable GUID from tblEventDelegate using the same get/set pattern as ContactID, but
	''' without an IsChecked companion and raising only its own change notification.
	''' </summary>
	<VSEditor("tblEventDelegate", "EventDelegate")>
	Public Property EventDelegate As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.EventDelegate
		End Get
		Set(value As Guid)
			If ItemModel Is Nothing Then Return
			Dim oldVal As Guid = ItemModel.EventDelegate
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.EventDelegate, value, "EventDelegate")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(EventDelegate))
			End If
			ItemModel.MarkAsModified()
			' Same dirty propagation as ContactID: only an attached item sets the parent
			' collection's Modified flag.
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(EventDelegate), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property EventDelegate_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(EventDelegate), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	Public ReadOnly Property EventDelegate_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(EventDelegate))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					' Under view_only this field is shown in both view modes, unlike the nullable
					' and string fields, which hide in view mode when they hold no value.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventDelegate_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(EventDelegate))
			If result = "" Then result = "Enter EventDelegate"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'EventDelegate Property

#Region "EventDsc Property"
	''' <summary>
	''' The 100-character limit is carried only by the editor attribute; the setter accepts any
	''' non-Nothing string as given.
	''' </summary>
	<VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
	Public Property EventDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.EventDsc
		End Get
		Set(value As String)
			If ItemModel Is Nothing Then Return
			' A Nothing assignment is ignored before any bookkeeping, so the old text and the
			' modified flags stay as they were. An empty string is treated as a real value and
			' goes through the full change path.
			If value Is Nothing Then Return
			Dim oldVal As String = ItemModel.EventDsc
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(EventDsc))
			End If
			ItemModel.MarkAsModified()
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(EventDsc), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property EventDsc_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(EventDsc), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("EventDsc", "Event")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	Public ReadOnly Property EventDsc_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(EventDsc))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					' In view mode a blank description hides the field; while editing it stays
					' visible so a value can be entered.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						'return false if no value
						If EventDsc = "" Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventDsc_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(EventDsc))
			' When the user has no tooltip defined, the prompt names the field, giving "Enter
			' EventDsc".
			If result = "" Then result = "Enter EventDsc"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'EventDsc Property

#Region "EventID Property"
	''' <summary>
	''' Non-nullable GUID from tblEvent, with the same pattern and notifications as EventDelegate.
	''' </summary>
	<VSEditor("tblEvent", "EventID")>
	Public Property EventID As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.EventID
		End Get
		Set(value As Guid)
			If ItemModel Is Nothing Then Return
			Dim oldVal As Guid = ItemModel.EventID
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.EventID, value, "EventID")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(EventID))
			End If
			ItemModel.MarkAsModified()
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(EventID), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property EventID_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(EventID), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	Public ReadOnly Property EventID_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(EventID))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						' As with EventDelegate, view_only leaves EventID visible in every view
						' mode.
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
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(EventID))
			If result = "" Then result = "Enter EventID"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'EventID Property

#Region "FirstName Property"
	''' <summary>
	''' Contact first name with a 30-character editor limit; its setter follows the EventDsc
	''' pattern, including ignoring Nothing.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.FirstName
		End Get
		Set(value As String)
			If ItemModel Is Nothing Then Return
			' Rejecting Nothing here means a binding that pushes Nothing cannot clear the name or
			' mark the item modified.
			If value Is Nothing Then Return
			Dim oldVal As String = ItemModel.FirstName
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.FirstName, value, "FirstName")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(FirstName))
			End If
			ItemModel.MarkAsModified()
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(FirstName), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property FirstName_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(FirstName), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(FirstName))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					' A blank first name is hidden only in view-only view mode; in edit mode the
					' field always shows.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						'return false if no value
						If FirstName = "" Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property FirstName_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(FirstName))
			If result = "" Then result = "Enter FirstName"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'FirstName Property

#Region "LastName Property"
	''' <summary>
	''' Contact last name, handled exactly like FirstName, including the 30-character editor limit
	''' and the Nothing guard.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property LastName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.LastName
		End Get
		Set(value As String)
			If ItemModel Is Nothing Then Return
			' As with FirstName, a Nothing value leaves the stored name and all modified flags
			' untouched.
			If value Is Nothing Then Return
			Dim oldVal As String = ItemModel.LastName
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.LastName, value, "LastName")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(LastName))
			End If
			ItemModel.MarkAsModified()
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(LastName), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property LastName_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(LastName), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(LastName))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					' The empty-value hiding rule applies only in view mode; in any other mode
					' view_only still shows the field.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						'return false if no value
						If LastName = "" Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property LastName_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(LastName))
			If result = "" Then result = "Enter LastName"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'LastName Property

#Region "PupilID Property"
	''' <summary>
	''' Nullable GUID from tblEventDelegate mirroring ContactID, including the IsChecked companion
	''' and the extra visibility notification.
	''' </summary>
	<VSEditor("tblEventDelegate", "PupilID")>
	Public Property PupilID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			If ItemModel.PupilID.HasValue Then
				Return ItemModel.PupilID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return
			Dim oldVal As Guid? = ItemModel.PupilID
			Dim propertyHasChanged As Boolean = ChangePropertyValue(ItemModel.PupilID, value, "PupilID")

			If propertyHasChanged Then
				RaisePropertyChanged(NameOf(PupilID))
				' PupilID_Visible hides an empty pupil in view-only view mode, so a change to
				' whether a value is present must refresh it.
				RaisePropertyChanged("PupilID_Visible")
			End If
			ItemModel.MarkAsModified()
			If MyBase.Attached Then ParentCollection.Modified = True
			Modified = True
			MyBase.PropertyModified(NameOf(PupilID), oldVal, True)
		End Set

	End Property

#Region "User Edit Values"

	Public ReadOnly Property PupilID_Label As String
		Get
			Dim caption As String = ""
			If MyBase.UserGetLabelDsc(NameOf(PupilID), caption) Then Return caption
			Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
		End Get
	End Property

#End Region 'User Edit Values

#Region "UI Update Values"

	''' <summary>
	''' Checked state reflects whether a pupil is currently set on the model.
	''' </summary>
	Public Property PupilID_IsChecked As Boolean
		Get
			Return PupilID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldVal = PupilID.HasValue
			If Not value Then
				PupilID = Nothing
			Else
				PupilID = Nothing
			End If
			RaisePropertyChanged("PupilID_IsChecked")
			RaisePropertyChanged("PupilID_Visible")
			MyBase.PropertyModified("PupilID_IsChecked", oldVal, True)
		End Set
	End Property


	''' <summary>
	''' Same rules as ContactID_Visible: hidden gives False and visible gives True. In view mode,
	''' view_only shows the field only when PupilID has a value; any unlisted code gives False.
	''' </summary>
	Public ReadOnly Property PupilID_Visible As Boolean
		Get
			Dim code = MyBase.UserCodeCheckVisibility(NameOf(PupilID))
			Select Case code
				Case TortenixCoreEnums.CheckVisibilityEnum.hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.view_only
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view_mode Then
						'return false if no value
						If Not PupilID.HasValue Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PupilID_ToolTip As String
		Get
			Dim result As String = MyBase.UserDefinedToolTip(NameOf(PupilID))
			If result = "" Then result = "Enter PupilID"
			Return result
		End Get
	End Property
#End Region 'UI Update Values

#End Region 'PupilID Property

#End Region 'Properties

#Region "Overide View Model Collection Parent Properties"

	''' <summary>
	''' Parent lookups are delegated to the owning collection and yield Nothing for an item without
	''' one, such as a design-mode instance.
	''' </summary>
	Public Overrides ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	''' <summary>
	''' The container parent is resolved the same way, so it is Nothing whenever ParentCollection
	''' is.
	''' </summary>
	Public Overrides ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region 'Properties

#Region "Initialise Methods"

	''' <summary>
	''' Outside design mode the item stores its collection and attached flag first, and an attached
	''' item adds itself to VmList. In design mode both arguments are ignored.
	''' </summary>
	Public Sub New(ByVal ParentCollection As EventDelegate_SelectEvalueesByTeacherViewModelCollection, ByVal Attach As Boolean)
		If Not Bootstrapper.IsDesignMode Then
			MyBase.ParentListCollection = ParentCollection
			MyBase.Attached = Attach
			If Attach Then Me.ParentCollection.VmList.Add(Me)
		End If

		' The item type and the parent link are set before InitialiseViewModel and
		' DefineMenuToolBar run, so those base routines see a configured item.
		ItemTypeDsc = "EventDelegate_SelectEvalueesByTeachers"

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Design-time sample: builds an item on a new empty collection and assigns it a new, blank
	''' model.
	''' </summary>
	Public Shared ReadOnly Property EventDelegate_SelectEvalueesByTeacherViewModel_DesignMode As EventDelegate_SelectEvalueesByTeacherViewModel
		Get
			Dim avm As New EventDelegate_SelectEvalueesByTeacherViewModel(New EventDelegate_SelectEvalueesByTeacherViewModelCollection, True)
			Dim mm As New EventDelegate_SelectEvalueesByTeacherModel
#Disable Warning BC42016 ' Implicit conversion from 'EventDelegate_SelectEvalueesByTeacherModel' to 'IBaseModel'.
			' The assignment goes through ItemModelBase and needs an implicit conversion to
			' IBaseModel, so warning BC42016 is suppressed around this line only.
			avm.ItemModelBase = mm
#Enable Warning BC42016 ' Implicit conversion from 'EventDelegate_SelectEvalueesByTeacherModel' to 'IBaseModel'.
			Return avm
		End Get
	End Property

#End Region 'Initialise Methods

#Region "Methods"

#End Region 'Methods

#Region "Events"

#End Region 'Events

End Class
