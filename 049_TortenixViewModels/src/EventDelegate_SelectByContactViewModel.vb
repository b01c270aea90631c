' Wraps one EventDelegate_SelectByContactModel row as a bindable list item. Each field property
' reads through ItemModel, and each setter writes back to it, raises change notifications, and
' marks the model, the item and, when attached, ParentCollection as modified. Every field has
' companion _Label, _Visible and _ToolTip properties that first ask user-level overrides and
' otherwise fall back to language strings or built-in text; the three date fields also expose a
' _Formatted string. The constructor links the item to its collection before
' ViewModelInitialisation runs, and ItemModel must be assigned before any setter is used. Parent
' record-card and container view models are reached only through ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Models.Contexts
Imports Tortenix.DataProxy
Imports System.Data.SqlClient
Imports Tortenix.Core.ViewModels.Contexts
	
Partial Public Class EventDelegate_SelectByContactViewModel
	Inherits ListItemBaseViewModel
	#Region "Parent and Item Model Properties"

	''' <summary>
	''' The owning collection. The constructor assigns it only outside design mode. It is the only
	''' route to the record-card and container view models below, and every setter writes its
	''' Modified flag when Attached is True.
	''' </summary>
	Public Property ParentCollection As EventDelegate_SelectByContactViewModelCollection

	''' <summary>
	''' Typed view over the base ItemModelBase slot. DirectCast returns Nothing when the slot is
	''' empty, which the getters' IsNot Nothing checks rely on. It throws InvalidCastException if
	''' the slot holds a model of another type.
	''' </summary>
	Public Overloads Property ItemModel As EventDelegate_SelectByContactModel
		Get
			Return DirectCast(ItemModelBase, EventDelegate_SelectByContactModel)
		End Get
		Set
			' Stores the model in the same base slot the getter casts back, so base-class code
			' using ItemModelBase and this class see one model.
			ItemModelBase = value
		End Set
	End Property
	#End Region
	#Region " View Model Field Properties "
	#Region " EventDelegate Property "

	 ' Generated if EventDelegate is updateable
	<VSEditor("tblEventDelegate", "EventDelegate")>
	Public Property EventDelegate As Guid
		Get
			' In design mode a fixed Guid is returned before ItemModel is touched, so a designer
			' can render the item without a model.
			If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing
				Return ItemModel.EventDelegate
			End If
			' With no model, Nothing converts to the default Guid for this value type rather than
			' a null reference.
			Return Nothing
		End Get
		Set(Value As Guid)
			' oldValue is read before ChangePropertyValue writes ItemModel.EventDelegate, so
			' PropertyModified at the end receives the prior value; reading it after the write
			' would report the new value twice. This line dereferences ItemModel, so a model must
			' already be assigned.
			Dim oldValue As Guid = ItemModel.EventDelegate
			' Only the change notification depends on ChangePropertyValue returning True. The
			' modified flags and the PropertyModified call below run on every assignment,
			' including one that repeats the current value.
			If ChangePropertyValue(Of Guid)(ItemModel.EventDelegate, Value, "EventDelegate")
				RaisePropertyChanged("EventDelegate")
			End If
			' The model, the item and the parent collection are flagged in turn, so all three
			' levels report unsaved changes after any write.
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			' Reports the field name, the value captured before the write, and True. Every setter
			' in this class passes the same third argument.
			PropertyModified(Of Guid)("EventDelegate", oldValue, True)
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills Label and returns True when a user-defined caption exists. Otherwise
	''' GetLanguageString is asked with the field key and an English default, so a missing
	''' translation still yields readable text.
	''' </summary>
	Public ReadOnly Property EventDelegate_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("EventDelegate", Label)
				Label = GetLanguageString("EventDelegate", "Event Delegate")
			End If
			Return Label
		End Get
	End Property

	''' <summary>
	''' Maps the user visibility setting. DoNotSet hides the field and Visible shows it.
	''' ModeDependent shows this Guid field in every view mode, since both of its branches return
	''' True. Any other enum value falls through to False.
	''' </summary>
	Public ReadOnly Property EventDelegate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDelegate")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' A non-empty user tooltip is used as is. An empty one, or a Nothing result, which VB's =
	''' treats as equal to "", is replaced by a fixed prompt built from the field name.
	''' </summary>
	Public ReadOnly Property EventDelegate_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("EventDelegate")
			If Tooltip = "" Then Tooltip = "Enter EventDelegate"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " PupilId Property "

	 ' Generated if PupilId is updateable
	<VSEditor("tblEventDelegate", "PupilId")>
	Public Property PupilId As Guid
		Get
			' Same read order as EventDelegate: the design-mode value first, then the model, and
			' otherwise the default Guid.
			If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing
				Return ItemModel.PupilId
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			' The setter sequence is capture, write, notify, flag, report. It is repeated
			' identically in every setter here, so a change to that order must be made in all of
			' them.
			Dim oldValue As Guid = ItemModel.PupilId
			If ChangePropertyValue(Of Guid)(ItemModel.PupilId, Value, "PupilId")
				RaisePropertyChanged("PupilId")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Guid)("PupilId", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilId_Label As String
		Get
			Dim Label as String = ""
			' For example, with no user caption for PupilId, the label becomes the language string
			' for key PupilId, or "Pupil Id" when none is defined.
			If Not UserGetLabelDsc("PupilId", Label)
				Label = GetLanguageString("PupilId", "Pupil Id")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property PupilId_Visible As Boolean
		Get
			' PupilId, like the other Guid fields, has no emptiness test under ModeDependent, so
			' an unset Guid is still shown in ViewOnly mode.
			Select Case UserCodeCheckVisibility("PupilId")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PupilId_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("PupilId")
			If Tooltip = "" Then Tooltip = "Enter PupilId"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " Debtor Property "

	 ' Generated if Debtor is updateable
	<VSEditor("tblEventDelegate", "Debtor")>
	Public Property Debtor As Guid
		Get
			If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing
				Return ItemModel.Debtor
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			' ItemModel.Debtor is overwritten only through ChangePropertyValue. The flags after it
			' are set whether or not the Guid actually changed.
			Dim oldValue As Guid = ItemModel.Debtor
			If ChangePropertyValue(Of Guid)(ItemModel.Debtor, Value, "Debtor")
				RaisePropertyChanged("Debtor")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Guid)("Debtor", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Debtor_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("Debtor", Label)
				Label = GetLanguageString("Debtor", "Debtor")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			' DoNotSet and unrecognised settings both hide Debtor. Only Visible and ModeDependent
			' show it.
			Select Case UserCodeCheckVisibility("Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("Debtor")
			If Tooltip = "" Then Tooltip = "Enter Debtor"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " Booker Property "

	 ' Generated if Booker is updateable
	<VSEditor("tblEventDelegate", "Booker")>
	Public Property Booker As Guid
		Get
			If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing
				Return ItemModel.Booker
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			' Same capture-before-write order as the other Guid setters, so Booker's previous
			' value reaches PropertyModified.
			Dim oldValue As Guid = ItemModel.Booker
			If ChangePropertyValue(Of Guid)(ItemModel.Booker, Value, "Booker")
				RaisePropertyChanged("Booker")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Guid)("Booker", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Booker_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("Booker", Label)
				Label = GetLanguageString("Booker", "Booker")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property Booker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Booker_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("Booker")
			' Example: if UserDefinedToolTip("Booker") returns "", the tooltip becomes "Enter
			' Booker". Any other text is returned unchanged.
			If Tooltip = "" Then Tooltip = "Enter Booker"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " Status Property "

	 ' Generated if Status is updateable
	<VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
	Public Property Status As String
		Get
			' The string fields return a bracketed design-mode text, so a designer shows which
			' field it is. Outside design mode they return the model value, or Nothing when there
			' is no model.
			If isDesignMode Then Return "(Status Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.Status
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' A Nothing value leaves Status untouched and sets no modified flags, while an empty
			' string is written and flagged normally. The Guid, Date and Boolean setters have no
			' such guard. The MaxLength on the attribute is metadata only; this setter does not
			' check length.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.Status
			If ChangePropertyValue(Of String)(ItemModel.Status, Value, "Status")
				RaisePropertyChanged("Status")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("Status", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Status_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("Status", Label)
				Label = GetLanguageString("Status", "Status")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' In ViewOnly mode an empty Status hides the field. VB's string = treats
						' Nothing as equal to "", so a row with no Status is hidden too. Example:
						' Status "" gives False in ViewOnly mode and True in any other mode.
						If Status = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Status_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("Status")
			If Tooltip = "" Then Tooltip = "Enter Status"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " ApplicationDateTime Property "

	''' <summary>
	''' Derived text for ApplicationDateTime. It is not stored anywhere, so its binding is refreshed
	''' only by the extra notification raised in the setter.
	''' </summary>
	Public ReadOnly Property ApplicationDateTime_Formatted As String
		Get
			Dim FormattedValue As String = ""
			' A user formatter can supply the text. Otherwise the date is rendered with the
			' dd-MMM-yy pattern in the current UI culture: a two-digit day, the culture's
			' abbreviated month name and a two-digit year, joined by hyphens.
			If Not UserGetFormattedValue("ApplicationDateTime", FormattedValue)
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
			End If
			Return FormattedValue
		End Get
	End Property

	 ' Generated if ApplicationDateTime is updateable
	<VSEditor("tblEventDelegate", "ApplicationDateTime")>
	Public Property ApplicationDateTime As Date
		Get
			' The design-mode date is parsed with CDate, which follows the current culture's
			' parsing rules.
			If isDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel IsNot Nothing
				Return ItemModel.ApplicationDateTime
			End If
			' With no model, Nothing becomes Date.MinValue. ApplicationDateTime_Visible treats
			' that same value as no date.
			Return Nothing
		End Get
		Set(Value As Date)
			Dim oldValue As Date = ItemModel.ApplicationDateTime
			If ChangePropertyValue(Of Date)(ItemModel.ApplicationDateTime, Value, "ApplicationDateTime")
				RaisePropertyChanged("ApplicationDateTime")
				' Raised alongside ApplicationDateTime because the formatted text is computed from
				' it; without this, views bound to ApplicationDateTime_Formatted would keep the
				' old text.
				RaisePropertyChanged("ApplicationDateTime_Formatted")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Date)("ApplicationDateTime", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ApplicationDateTime_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("ApplicationDateTime", Label)
				Label = GetLanguageString("ApplicationDateTime", "Application Date Time")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Comparing a Date with Nothing tests for Date.MinValue, so an unset date
						' is hidden in ViewOnly mode but shown in edit modes.
						If ApplicationDateTime = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("ApplicationDateTime")
			If Tooltip = "" Then Tooltip = "Enter ApplicationDateTime"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " ApplicationRef Property "

	 ' Generated if ApplicationRef is updateable
	<VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
	Public Property ApplicationRef As String
		Get
			' Returns the model's ApplicationRef, which may itself be Nothing. Callers comparing
			' with "" get True for both empty and Nothing.
			If isDesignMode Then Return "(ApplicationRef Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.ApplicationRef
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' As with Status, a Nothing assignment is ignored completely, so bindings that push
			' Nothing cannot clear ApplicationRef. An empty string must be assigned instead.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.ApplicationRef
			If ChangePropertyValue(Of String)(ItemModel.ApplicationRef, Value, "ApplicationRef")
				RaisePropertyChanged("ApplicationRef")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("ApplicationRef", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ApplicationRef_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("ApplicationRef", Label)
				Label = GetLanguageString("ApplicationRef", "Application Ref")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' A blank reference is hidden only in ViewOnly mode, so an editable form
						' still offers the empty field for input.
						If ApplicationRef = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("ApplicationRef")
			If Tooltip = "" Then Tooltip = "Enter ApplicationRef"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " EventID Property "

	 ' Generated if EventID is updateable
	<VSEditor("tblEvent", "EventID")>
	Public Property EventID As Guid
		Get
			' The editor attribute names tblEvent rather than tblEventDelegate, yet the value is
			' still read from and written to the same ItemModel as the other fields.
			If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing
				Return ItemModel.EventID
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			' Changing EventID marks this row modified just like the other fields. It does not
			' reload EventStatus, EventDsc or the event dates.
			Dim oldValue As Guid = ItemModel.EventID
			If ChangePropertyValue(Of Guid)(ItemModel.EventID, Value, "EventID")
				RaisePropertyChanged("EventID")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Guid)("EventID", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property EventID_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("EventID", Label)
				Label = GetLanguageString("EventID", "Event ID")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property EventID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventID")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventID_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("EventID")
			If Tooltip = "" Then Tooltip = "Enter EventID"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " EventStatus Property "

	 ' Generated if EventStatus is updateable
	<VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
	Public Property EventStatus As String
		Get
			If isDesignMode Then Return "(EventStatus Value)"
			If ItemModel IsNot Nothing
				' The getter passes the model string through unchanged, so any trimming or padding
				' in the model reaches the view as stored.
				Return ItemModel.EventStatus
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Ignored when Nothing, like every other String setter here.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.EventStatus
			If ChangePropertyValue(Of String)(ItemModel.EventStatus, Value, "EventStatus")
				RaisePropertyChanged("EventStatus")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("EventStatus", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property EventStatus_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("EventStatus", Label)
				Label = GetLanguageString("EventStatus", "Event Status")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property EventStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' A blank or Nothing EventStatus is hidden in ViewOnly mode. In every
						' other mode the field is shown so it can be filled in.
						If EventStatus = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventStatus_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("EventStatus")
			If Tooltip = "" Then Tooltip = "Enter EventStatus"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " EventDsc Property "

	 ' Generated if EventDsc is updateable
	<VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
	Public Property EventDsc As String
		Get
			If isDesignMode Then Return "(EventDsc Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.EventDsc
			End If
			Return Nothing
		End Get
		Set(Value As String)
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.EventDsc
			If ChangePropertyValue(Of String)(ItemModel.EventDsc, Value, "EventDsc")
				RaisePropertyChanged("EventDsc")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("EventDsc", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property EventDsc_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("EventDsc", Label)
				' The built-in default caption for EventDsc is "Event", not a spaced form of the
				' key as with the other fields.
				Label = GetLanguageString("EventDsc", "Event")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property EventDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Same empty-string hiding rule as the other strings: Nothing or "" hides
						' the field in ViewOnly mode only.
						If EventDsc = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EventDsc_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("EventDsc")
			If Tooltip = "" Then Tooltip = "Enter EventDsc"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " StartDate Property "

	''' <summary>
	''' Same derivation as ApplicationDateTime_Formatted, applied to StartDate, with the user
	''' formatter consulted first under key StartDate.
	''' </summary>
	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If Not UserGetFormattedValue("StartDate", FormattedValue)
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If
			Return FormattedValue
		End Get
	End Property

	 ' Generated if StartDate is updateable
	<VSEditor("tblEvent", "StartDate")>
	Public Property StartDate As Date
		Get
			If isDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel IsNot Nothing
				Return ItemModel.StartDate
			End If
			Return Nothing
		End Get
		Set(Value As Date)
			Dim oldValue As Date = ItemModel.StartDate
			' A StartDate write changes only StartDate; it does not adjust or check EndDate.
			If ChangePropertyValue(Of Date)(ItemModel.StartDate, Value, "StartDate")
				RaisePropertyChanged("StartDate")
				' StartDate_Formatted depends on StartDate, so it is notified together with it.
				RaisePropertyChanged("StartDate_Formatted")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Date)("StartDate", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("StartDate", Label)
				Label = GetLanguageString("StartDate", "Start Date")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' An unset StartDate, Date.MinValue, is hidden in ViewOnly mode.
						If StartDate = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property StartDate_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("StartDate")
			If Tooltip = "" Then Tooltip = "Enter StartDate"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " EndDate Property "

	Public ReadOnly Property EndDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If Not UserGetFormattedValue("EndDate", FormattedValue)
				' Same date pattern and culture as the other _Formatted properties. An unset
				' EndDate is still formatted from Date.MinValue, not left blank.
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			End If
			Return FormattedValue
		End Get
	End Property

	 ' Generated if EndDate is updateable
	<VSEditor("tblEvent", "EndDate")>
	Public Property EndDate As Date
		Get
			If isDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel IsNot Nothing
				Return ItemModel.EndDate
			End If
			Return Nothing
		End Get
		Set(Value As Date)
			Dim oldValue As Date = ItemModel.EndDate
			If ChangePropertyValue(Of Date)(ItemModel.EndDate, Value, "EndDate")
				RaisePropertyChanged("EndDate")
				' Keeps EndDate_Formatted in step with EndDate for bound views.
				RaisePropertyChanged("EndDate_Formatted")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Date)("EndDate", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property EndDate_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("EndDate", Label)
				Label = GetLanguageString("EndDate", "End Date")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property EndDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EndDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Hidden in ViewOnly mode only when EndDate holds the default Date.
						If EndDate = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EndDate_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("EndDate")
			If Tooltip = "" Then Tooltip = "Enter EndDate"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " DebtorTitle Property "

	 ' Generated if Title is updateable
	<VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
	Public Property DebtorTitle As String
		Get
			If isDesignMode Then Return "(Title Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.DebtorTitle
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Debtor contact fields are written into the same ItemModel as the event-delegate
			' fields. Changing DebtorTitle flags this row as modified like any other field.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.DebtorTitle
			If ChangePropertyValue(Of String)(ItemModel.DebtorTitle, Value, "DebtorTitle")
				RaisePropertyChanged("DebtorTitle")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("DebtorTitle", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorTitle_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("DebtorTitle", Label)
				Label = GetLanguageString("DebtorTitle", "Debtor Title")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorTitle")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Nothing or "" hides DebtorTitle in ViewOnly mode.
						If DebtorTitle = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_ToolTip As String
		Get
			' The user tooltip is looked up under the shared key Title, so one override applies to
			' DebtorTitle and BookerTitle alike, while the label and visibility use the specific
			' key DebtorTitle.
			Dim Tooltip As String = Me.UserDefinedToolTip("Title")
			If Tooltip = "" Then Tooltip = "Enter Title"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " DebtorFirstName Property "

	 ' Generated if FirstName is updateable
	<VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
	Public Property DebtorFirstName As String
		Get
			If isDesignMode Then Return "(FirstName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.DebtorFirstName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' A Nothing first name is dropped without touching the model or any modified flag.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.DebtorFirstName
			If ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, Value, "DebtorFirstName")
				RaisePropertyChanged("DebtorFirstName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("DebtorFirstName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorFirstName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("DebtorFirstName", Label)
				Label = GetLanguageString("DebtorFirstName", "Debtor First Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorFirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						If DebtorFirstName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_ToolTip As String
		Get
			' Looked up under the shared key FirstName, which DebtorFirstName, BookerFirstName and
			' PupilFirstName all use, so one user tooltip covers all three.
			Dim Tooltip As String = Me.UserDefinedToolTip("FirstName")
			If Tooltip = "" Then Tooltip = "Enter FirstName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " DebtorLastName Property "

	 ' Generated if LastName is updateable
	<VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
	Public Property DebtorLastName As String
		Get
			If isDesignMode Then Return "(LastName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.DebtorLastName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.DebtorLastName
			If ChangePropertyValue(Of String)(ItemModel.DebtorLastName, Value, "DebtorLastName")
				RaisePropertyChanged("DebtorLastName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("DebtorLastName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorLastName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("DebtorLastName", Label)
				Label = GetLanguageString("DebtorLastName", "Debtor Last Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorLastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						If DebtorLastName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_ToolTip As String
		Get
			' Shares the key LastName with BookerLastName and PupilLastName, so their tooltips
			' cannot differ unless the user override is empty and the same fallback text applies.
			Dim Tooltip As String = Me.UserDefinedToolTip("LastName")
			If Tooltip = "" Then Tooltip = "Enter LastName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " DebtorContactName Property "

	 ' Generated if ContactName is updateable
	<VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
	Public Property DebtorContactName As String
		Get
			If isDesignMode Then Return "(ContactName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.DebtorContactName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Ignored when Nothing. A contact name is not rebuilt from the title, first and last
			' names here, nor are those updated when it changes.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.DebtorContactName
			If ChangePropertyValue(Of String)(ItemModel.DebtorContactName, Value, "DebtorContactName")
				RaisePropertyChanged("DebtorContactName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("DebtorContactName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorContactName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("DebtorContactName", Label)
				Label = GetLanguageString("DebtorContactName", "Debtor Contact Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DebtorContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						If DebtorContactName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DebtorContactName_ToolTip As String
		Get
			' Uses the generic key ContactName for the tooltip but DebtorContactName for the label
			' and visibility.
			Dim Tooltip As String = Me.UserDefinedToolTip("ContactName")
			If Tooltip = "" Then Tooltip = "Enter ContactName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " DebtorIndividual Property "

	 ' Generated if Individual is updateable
	<VSEditor("tblContact", "DebtorIndividual")>
	Public Property DebtorIndividual As Boolean
		Get
			' Design mode returns False, and with no model Nothing also becomes False, so these
			' two cases cannot be told apart from this value.
			If isDesignMode Then Return False
			If ItemModel IsNot Nothing
				Return ItemModel.DebtorIndividual
			End If
			Return Nothing
		End Get
		Set(Value As Boolean)
			Dim oldValue As Boolean = ItemModel.DebtorIndividual
			' Boolean has no Nothing guard, so unchecking and checking both flow through the same
			' capture, write, flag and report steps.
			If ChangePropertyValue(Of Boolean)(ItemModel.DebtorIndividual, Value, "DebtorIndividual")
				RaisePropertyChanged("DebtorIndividual")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Boolean)("DebtorIndividual", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorIndividual_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("DebtorIndividual", Label)
				Label = GetLanguageString("DebtorIndividual", "Debtor Individual")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DebtorIndividual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorIndividual")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' There is no emptiness test for a Boolean here, so ModeDependent shows the
					' field in every mode, whether the value is True or False.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DebtorIndividual_ToolTip As String
		Get
			' Looked up under the generic key Individual rather than DebtorIndividual.
			Dim Tooltip As String = Me.UserDefinedToolTip("Individual")
			If Tooltip = "" Then Tooltip = "Enter Individual"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " BookerTitle Property "

	 ' Generated if Title is updateable
	<VSEditor("tblContact", "BookerTitle", MaxLength:=10)>
	Public Property BookerTitle As String
		Get
			If isDesignMode Then Return "(Title Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.BookerTitle
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Booker contact fields follow the Debtor pattern exactly. Writing BookerTitle does
			' not change DebtorTitle even when both rows refer to the same contact.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.BookerTitle
			If ChangePropertyValue(Of String)(ItemModel.BookerTitle, Value, "BookerTitle")
				RaisePropertyChanged("BookerTitle")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("BookerTitle", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property BookerTitle_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("BookerTitle", Label)
				Label = GetLanguageString("BookerTitle", "Booker Title")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property BookerTitle_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BookerTitle")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						If BookerTitle = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property BookerTitle_ToolTip As String
		Get
			' Same shared Title key as DebtorTitle_ToolTip, and the same "Enter Title" fallback.
			Dim Tooltip As String = Me.UserDefinedToolTip("Title")
			If Tooltip = "" Then Tooltip = "Enter Title"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " BookerFirstName Property "

	 ' Generated if FirstName is updateable
	<VSEditor("tblContact", "BookerFirstName", MaxLength:=30)>
	Public Property BookerFirstName As String
		Get
			If isDesignMode Then Return "(FirstName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.BookerFirstName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' A Nothing value is ignored; "" is stored and marks the row modified.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.BookerFirstName
			If ChangePropertyValue(Of String)(ItemModel.BookerFirstName, Value, "BookerFirstName")
				RaisePropertyChanged("BookerFirstName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("BookerFirstName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property BookerFirstName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("BookerFirstName", Label)
				Label = GetLanguageString("BookerFirstName", "Booker First Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property BookerFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BookerFirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Example: BookerFirstName "" in ViewOnly mode gives False; with text "A"
						' it gives True; in edit modes it is True in both cases.
						If BookerFirstName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property BookerFirstName_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("FirstName")
			If Tooltip = "" Then Tooltip = "Enter FirstName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " BookerLastName Property "

	 ' Generated if LastName is updateable
	<VSEditor("tblContact", "BookerLastName", MaxLength:=30)>
	Public Property BookerLastName As String
		Get
			If isDesignMode Then Return "(LastName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.BookerLastName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Same guard and modified-flag sequence as the other String setters.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.BookerLastName
			If ChangePropertyValue(Of String)(ItemModel.BookerLastName, Value, "BookerLastName")
				RaisePropertyChanged("BookerLastName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("BookerLastName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property BookerLastName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("BookerLastName", Label)
				Label = GetLanguageString("BookerLastName", "Booker Last Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property BookerLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BookerLastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Blank or Nothing last names are hidden only when the view is ViewOnly.
						If BookerLastName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property BookerLastName_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("LastName")
			If Tooltip = "" Then Tooltip = "Enter LastName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " PupilFirstName Property "

	 ' Generated if FirstName is updateable
	<VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
	Public Property PupilFirstName As String
		Get
			If isDesignMode Then Return "(FirstName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.PupilFirstName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Pupil names are held on the same model row as the debtor and booker names. A write
			' here marks the row and, when attached, ParentCollection as modified.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.PupilFirstName
			If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, Value, "PupilFirstName")
				RaisePropertyChanged("PupilFirstName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("PupilFirstName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilFirstName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("PupilFirstName", Label)
				Label = GetLanguageString("PupilFirstName", "Pupil First Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property PupilFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilFirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Hidden in ViewOnly mode when empty or Nothing.
						If PupilFirstName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PupilFirstName_ToolTip As String
		Get
			Dim Tooltip As String = Me.UserDefinedToolTip("FirstName")
			If Tooltip = "" Then Tooltip = "Enter FirstName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#Region " PupilLastName Property "

	 ' Generated if LastName is updateable
	<VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
	Public Property PupilLastName As String
		Get
			If isDesignMode Then Return "(LastName Value)"
			If ItemModel IsNot Nothing
				Return ItemModel.PupilLastName
			End If
			Return Nothing
		End Get
		Set(Value As String)
			' Nothing is ignored, so clearing the name from a binding requires an empty string.
			If Value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.PupilLastName
			If ChangePropertyValue(Of String)(ItemModel.PupilLastName, Value, "PupilLastName")
				RaisePropertyChanged("PupilLastName")
			End If
			ItemModel.MarkAsModified()
			' Explicitly update the changed state for the parent collection
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("PupilLastName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilLastName_Label As String
		Get
			Dim Label as String = ""
			If Not UserGetLabelDsc("PupilLastName", Label)
				Label = GetLanguageString("PupilLastName", "Pupil Last Name")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property PupilLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilLastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly
						' Same ViewOnly emptiness rule as PupilFirstName.
						If PupilLastName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PupilLastName_ToolTip As String
		Get
			' Shares the LastName key and fallback text with the Debtor and Booker last-name
			' tooltips.
			Dim Tooltip As String = Me.UserDefinedToolTip("LastName")
			If Tooltip = "" Then Tooltip = "Enter LastName"
			Return Tooltip
		End Get
	End Property
	#End Region
	#End Region
	#Region " Dropdown Item Property "

	#End Region
	#Region " Form and Grid Width and Height "

	Public ReadOnly Property FormWidth As Integer
		Get
			' A positive user width wins; zero or a negative value falls back to 800.
			' UserGetFormWidth is called twice on the positive path, so it must return the same
			' value on both calls.
			If UserGetFormWidth() > 0
				Return UserGetFormWidth()
			End If
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			' Same rule with a fallback of 300: a user height of 0 gives 300, and a user height of
			' 450 gives 450.
			If UserGetFormHeight() > 0
				Return UserGetFormHeight()
			End If
			Return 300
		End Get
	End Property

	#End Region

	#Region " Recordcard ViewModel (or other usercontrol parent) Access "

	''' <summary>
	''' Forwards to the collection. It returns Nothing when the item has no collection, which is the
	''' case for an item built while isDesignMode is True, because the constructor then skips
	''' assigning ParentCollection.
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentRecordCardViewModel
			End If
		End Get
	End Property
	#End Region

	#Region " Router ViewModel (above a recordcard or other usercontrol parent) Access "

	''' <summary>
	''' Same forwarding and Nothing rule as ParentRecordCardViewModel, but yields the container one
	''' level above.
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
	#End Region

	Public Sub New(ParentCollection As EventDelegate_SelectByContactViewModelCollection, Attach As Boolean)
		' In design mode the passed collection and Attach flag are ignored, so ParentCollection
		' stays Nothing and Attached keeps its default.
		If Not isDesignMode Then
			Me.ParentCollection = ParentCollection
			Me.Attached = Attach
			' With Attach True the item adds itself to the collection's vmList, so each attached
			' construction grows that list by one. With Attach False the item knows its parent but
			' is not listed there, and setters never touch ParentCollection.Modified.
			If Attach Then
				Me.ParentCollection.vmList.Add(Me)
			End If
		End If

		' Runs in both modes, after the parent link and Attached flag have been set.
		ViewModelInitialisation()

	End Sub

	Private Sub ViewModelInitialisation()
		' Starts on the first tab and records the item type description used for this kind of row.
		SelectedTabIndex = 0
		ItemTypeDsc = "EventDelegate_SelectByContacts"
		If Not isDesignMode Then
			' The menu toolbar is built only outside design mode.
			DefineMenuToolBar()
		End If
	End Sub
	''' <summary>
	''' Builds a new design-time item on every read: a fresh collection, an item constructed with
	''' Attach True, and an empty model assigned so getters take the model path rather than the
	''' Nothing path. Each access returns a different object.
	''' </summary>
	Public Shared ReadOnly Property EventDelegate_SelectByContactViewModel_DesignMode As EventDelegate_SelectByContactViewModel
		Get
			Dim vm As New EventDelegate_SelectByContactViewModel(New EventDelegate_SelectByContactViewModelCollection, True)
			Dim model As New EventDelegate_SelectByContactModel
			' Assigning the model after construction is required, because the constructor leaves
			' ItemModel unset and the setters dereference it.
			vm.ItemModel = model

			Return vm

		End Get
	End Property

End Class	
