' Wraps one row of a consultation-event-session-by-debtor model so a UI can bind to it, showing
' booking, session, teacher, pupil and date columns. Each column has a value property that reads
' and writes the underlying model, plus companion Label, Visible and ToolTip properties, and
' Formatted or IsChecked properties for date and nullable columns. Every value setter follows the
' same sequence: capture the old value, call ChangePropertyValue, raise change notifications, mark
' the model modified, flag the parent collection if attached, flag this item, then report through
' PropertyModified. Companion properties ask the base class's user hooks first and use built-in
' defaults only when a hook supplies nothing. Items live in a
' ConsultationEventSession_SelectByDebtorViewModelCollection, which also supplies the parent
' container and updateable view models.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.ClientServices
Imports System.Threading
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

''' <summary>
''' One list item view model. Its data is whatever model object sits in the inherited ItemModelBase,
''' and its owner is the inherited ParentListCollection, both set from outside or by the constructor
''' below.
''' </summary>
Public Class ConsultationEventSession_SelectByDebtorViewModel
	Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

	#Region "ConsultationEventSession_SelectByDebtor Model Properties"

		''' <summary>
		''' Parent Collection
		''' </summary>
		Public ReadOnly Property ParentCollection() As ConsultationEventSession_SelectByDebtorViewModelCollection
			Get
				' Casts the base-class list reference to this item's concrete collection type. If
				' ParentListCollection is Nothing, for example in design mode where the
				' constructor never assigns it, the result is Nothing, and a collection of any
				' other type makes CType throw.
				Return CType(Me.ParentListCollection, ConsultationEventSession_SelectByDebtorViewModelCollection)
			End Get
		End Property

		''' <summary>
		''' ItemModel
		''' </summary>
		Public Property ItemModel() As Tortenix.Xperios.Models.ConsultationEventSession_SelectByDebtorModel
			Get
				' Typed view of the inherited ItemModelBase. Every value property below reads and
				' writes through this cast, so a model of a different type assigned to
				' ItemModelBase would make each access throw.
				Return CType(Me.ItemModelBase, Tortenix.Xperios.Models.ConsultationEventSession_SelectByDebtorModel)
			End Get
			Set(ByVal value As Tortenix.Xperios.Models.ConsultationEventSession_SelectByDebtorModel)
				' Assigns the model object itself without raising any notification. Bound controls
				' only see the new values when the base class or the caller refreshes them.
				Me.ItemModelBase = value
			End Set
		End Property

#Region "ActivityPlanDsc Property"

		''' <summary>
		''' ActivityPlanDsc
		''' </summary>
		<VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
		Public Property ActivityPlanDsc() As String
			Get
				' In the designer the getter returns a fixed placeholder text, so layouts show a
				' sample without needing a model.
				If Bootstrapper.IsDesignMode = True Then Return "(ActivityPlanDsc Value)"
				' With no model attached the getter yields Nothing. The Visible check below treats
				' that the same as an empty string.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ActivityPlanDsc Else Return Nothing
			End Get
			Set(value As String)
				' A Nothing value is ignored entirely, so this column can be cleared to an empty
				' string but never set back to Nothing through the view model.
				If value IsNot Nothing Then
					' Without a model there is nothing to store into, so the assignment is
					' silently dropped and no modification is recorded.
					If Me.ItemModel IsNot Nothing Then
						' The old value must be read before ChangePropertyValue runs, because
						' PropertyModified below needs the value from before the change.
						Dim oldValue As String = Me.ItemModel.ActivityPlanDsc
						' ChangePropertyValue receives the model's property, the new value and the
						' column name. Only its True result raises the change notification.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then Me.RaisePropertyChanged("ActivityPlanDsc")
						' This line and the ones after it run whether or not the value actually
						' changed, so assigning an equal value still marks the model, the item
						' and, when attached, the collection as modified.
						Me.ItemModel.MarkAsModified()
						' Only attached items set the collection's Modified flag. A detached item
						' may also have no ParentCollection at all, so skipping this step avoids
						' touching Nothing.
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						' Reports the column name and the pre-change value to the base class. The
						' final True argument is passed the same way by every setter in this
						' class.
						Me.PropertyModified(Of String)("ActivityPlanDsc", oldValue, True)
					End If
				End If
			End Set
		End Property
		''' <summary>
		''' Caption for the ActivityPlanDsc column.
		''' </summary>
		Public ReadOnly Property ActivityPlanDsc_Label() As String
			Get
				Dim result As String = ""
				' UserGetLabelDsc fills result and returns True when a user-defined caption
				' exists. Otherwise the language table is looked up by column key, with the
				' English text as the fallback.
				If Me.UserGetLabelDsc("ActivityPlanDsc", result) = False Then result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
				Return result
			End Get
		End Property
		''' <summary>
		''' Decides whether the ActivityPlanDsc field is shown.
		''' </summary>
		Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
			Get
				' The user hook can force the field hidden or shown. UseDefaultSettings falls
				' through to this class's own rule.
				Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' VB's string equality treats Nothing as equal to "", so in a
							' read-only view both a missing and an empty description hide the
							' field. Editable views always show it so the user can type a value.
							If Me.ActivityPlanDsc = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				' Reached only when the hook returns an enum value not listed above, and the field
				' is then hidden.
				Return False
			End Get
		End Property
		Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
			Get
				' A user-defined tooltip takes priority. Because VB compares Nothing equal to "",
				' a hook that returns Nothing also falls back to the default prompt text.
				Dim result As String = Me.UserDefinedToolTip("ActivityPlanDsc")
				If result = "" Then result = "Enter ActivityPlanDsc"
				Return result
			End Get
		End Property
#End Region

#Region "BookingTuitionApplicant Property"

		''' <summary>
		''' BookingTuitionApplicant
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "BookingTuitionApplicant")>
		Public Property BookingTuitionApplicant() As Guid?
			Get
				' Design-mode placeholder Guid, so designers can render the field without data.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				If Me.ItemModel IsNot Nothing Then
					' Passes the model's nullable value through unchanged. Both an empty model
					' value and a missing model produce Nothing.
					If Me.ItemModel.BookingTuitionApplicant.HasValue Then Return Me.ItemModel.BookingTuitionApplicant Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Guid?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid? = Me.ItemModel.BookingTuitionApplicant
					' This nullable setter also raises the _Visible notification, because in a
					' read-only view visibility depends on HasValue and can flip when the value is
					' set or cleared.
					If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.BookingTuitionApplicant, value, "BookingTuitionApplicant") Then
						Me.RaisePropertyChanged("BookingTuitionApplicant")
						Me.RaisePropertyChanged("BookingTuitionApplicant_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid?)("BookingTuitionApplicant", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property BookingTuitionApplicant_Label() As String
			Get
				Dim result As String = ""
				' The same caption lookup as the other labels: the user hook first, then the
				' language string keyed by the column name.
				If Me.UserGetLabelDsc("BookingTuitionApplicant", result) = False Then result = XperiosLanguage.GetLanguageString("BookingTuitionApplicant", "Booking Tuition Applicant")
				Return result
			End Get
		End Property
		Public Property BookingTuitionApplicant_IsChecked() As Boolean
			Get
				' The check state is derived from the current value rather than stored, so it
				' follows any direct assignment to BookingTuitionApplicant.
				Return Me.BookingTuitionApplicant.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.BookingTuitionApplicant.HasValue
				If value = False Then
					Me.BookingTuitionApplicant = Nothing
				Else
					Me.BookingTuitionApplicant = Nothing
				End If
				Me.RaisePropertyChanged("BookingTuitionApplicant_IsChecked")
				Me.RaisePropertyChanged("BookingTuitionApplicant_Visible")
				Me.PropertyModified(Of Boolean)("BookingTuitionApplicant_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property BookingTuitionApplicant_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("BookingTuitionApplicant")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' In a read-only view the field is hidden when no applicant Guid is
							' present. Editable views show it regardless.
							If Me.BookingTuitionApplicant.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property BookingTuitionApplicant_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("TuitionApplicant")
				If result = "" Then result = "Enter TuitionApplicant"
				Return result
			End Get
		End Property
#End Region

#Region "ConsultationEvent Property"

		''' <summary>
		''' ConsultationEvent
		''' </summary>
		<VSEditor("tblConsultationEvent", "ConsultationEvent")>
		Public Property ConsultationEvent() As Guid
			Get
				' Design-mode placeholder Guid for the event key.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				' ConsultationEvent is a non-nullable Guid, so Return Nothing gives Guid.Empty
				' rather than a null when no model is attached.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsultationEvent Else Return Nothing
			End Get
			Set(value As Guid)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid = Me.ItemModel.ConsultationEvent
					' No _Visible notification is raised here because this column's visibility
					' never depends on its value.
					If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ConsultationEvent, value, "ConsultationEvent") Then Me.RaisePropertyChanged("ConsultationEvent")
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid)("ConsultationEvent", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ConsultationEvent_Label() As String
			Get
				Dim result As String = ""
				If Me.UserGetLabelDsc("ConsultationEvent", result) = False Then result = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
				Return result
			End Get
		End Property
		Public ReadOnly Property ConsultationEvent_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ConsultationEvent")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						' Both view modes return True, so under default settings this key column
						' is always shown. Only the user hook can hide it.
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ConsultationEvent_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ConsultationEvent")
				If result = "" Then result = "Enter ConsultationEvent"
				Return result
			End Get
		End Property
#End Region

#Region "ConsultationEventBooking Property"

		''' <summary>
		''' ConsultationEventBooking
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
		Public Property ConsultationEventBooking() As Guid?
			Get
				' Design-mode placeholder Guid for the booking key.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				If Me.ItemModel IsNot Nothing Then
					' Nothing from the model, or no model at all, both surface as Nothing to
					' bindings.
					If Me.ItemModel.ConsultationEventBooking.HasValue Then Return Me.ItemModel.ConsultationEventBooking Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Guid?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid? = Me.ItemModel.ConsultationEventBooking
					' Raising ConsultationEventBooking_Visible along with the value keeps
					' read-only views in step when a booking key appears or disappears.
					If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
						Me.RaisePropertyChanged("ConsultationEventBooking")
						Me.RaisePropertyChanged("ConsultationEventBooking_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid?)("ConsultationEventBooking", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ConsultationEventBooking_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the booking column, falling back to the English text when no
				' user label exists.
				If Me.UserGetLabelDsc("ConsultationEventBooking", result) = False Then result = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
				Return result
			End Get
		End Property
		Public Property ConsultationEventBooking_IsChecked() As Boolean
			Get
				' Checked exactly when a booking Guid is present, so rows without a booking read
				' as unchecked.
				Return Me.ConsultationEventBooking.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.ConsultationEventBooking.HasValue
				If value = False Then
					Me.ConsultationEventBooking = Nothing
				Else
					Me.ConsultationEventBooking = Nothing
				End If
				Me.RaisePropertyChanged("ConsultationEventBooking_IsChecked")
				Me.RaisePropertyChanged("ConsultationEventBooking_Visible")
				Me.PropertyModified(Of Boolean)("ConsultationEventBooking_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property ConsultationEventBooking_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ConsultationEventBooking")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Read-only views hide the field for rows with no booking. Edit views
							' keep it visible.
							If Me.ConsultationEventBooking.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ConsultationEventBooking_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ConsultationEventBooking")
				If result = "" Then result = "Enter ConsultationEventBooking"
				Return result
			End Get
		End Property
#End Region

#Region "ConsultationEventDsc Property"

		''' <summary>
		''' ConsultationEventDsc
		''' </summary>
		<VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
		Public Property ConsultationEventDsc() As String
			Get
				' Design-mode sample text for the event description.
				If Bootstrapper.IsDesignMode = True Then Return "(ConsultationEventDsc Value)"
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsultationEventDsc Else Return Nothing
			End Get
			Set(value As String)
				' As with the other string columns, Nothing is never written, so bindings that
				' push Nothing leave the stored description untouched.
				If value IsNot Nothing Then
					If Me.ItemModel IsNot Nothing Then
						Dim oldValue As String = Me.ItemModel.ConsultationEventDsc
						' Only the value notification is raised. ConsultationEventDsc_Visible is
						' re-evaluated only when something else refreshes it.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then Me.RaisePropertyChanged("ConsultationEventDsc")
						Me.ItemModel.MarkAsModified()
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						Me.PropertyModified(Of String)("ConsultationEventDsc", oldValue, True)
					End If
				End If
			End Set
		End Property
		Public ReadOnly Property ConsultationEventDsc_Label() As String
			Get
				Dim result As String = ""
				' The English fallback caption here is the same as ConsultationEvent's, so both
				' columns show the same default caption unless the language table or a user label
				' differs.
				If Me.UserGetLabelDsc("ConsultationEventDsc", result) = False Then result = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
				Return result
			End Get
		End Property
		Public ReadOnly Property ConsultationEventDsc_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ConsultationEventDsc")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' A Nothing or empty description hides the field in read-only mode.
							If Me.ConsultationEventDsc = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ConsultationEventDsc_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ConsultationEventDsc")
				If result = "" Then result = "Enter ConsultationEventDsc"
				Return result
			End Get
		End Property
#End Region

#Region "ConsultationEventSession Property"

		''' <summary>
		''' ConsultationEventSession
		''' </summary>
		<VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
		Public Property ConsultationEventSession() As Guid
			Get
				' Design-mode placeholder Guid for the session key.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				' Non-nullable Guid, so a missing model yields Guid.Empty.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsultationEventSession Else Return Nothing
			End Get
			Set(value As Guid)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid = Me.ItemModel.ConsultationEventSession
					' As with ConsultationEvent, no visibility notification is needed because the
					' default rule below ignores the value.
					If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then Me.RaisePropertyChanged("ConsultationEventSession")
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid)("ConsultationEventSession", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ConsultationEventSession_Label() As String
			Get
				Dim result As String = ""
				If Me.UserGetLabelDsc("ConsultationEventSession", result) = False Then result = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
				Return result
			End Get
		End Property
		Public ReadOnly Property ConsultationEventSession_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ConsultationEventSession")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						' Under default settings the session key is shown in every view mode.
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ConsultationEventSession_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ConsultationEventSession")
				If result = "" Then result = "Enter ConsultationEventSession"
				Return result
			End Get
		End Property
#End Region

#Region "ContactID Property"

		''' <summary>
		''' ContactID
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "ContactID")>
		Public Property ContactID() As Guid?
			Get
				' Design-mode placeholder Guid for the contact.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				If Me.ItemModel IsNot Nothing Then
					' Returns the model's optional contact Guid, or Nothing when absent or when no
					' model exists.
					If Me.ItemModel.ContactID.HasValue Then Return Me.ItemModel.ContactID Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Guid?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid? = Me.ItemModel.ContactID
					' Raises ContactID_Visible too, since read-only visibility is tied to
					' HasValue.
					If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ContactID, value, "ContactID") Then
						Me.RaisePropertyChanged("ContactID")
						Me.RaisePropertyChanged("ContactID_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid?)("ContactID", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ContactID_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the contact column.
				If Me.UserGetLabelDsc("ContactID", result) = False Then result = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
				Return result
			End Get
		End Property
		Public Property ContactID_IsChecked() As Boolean
			Get
				' Derived from HasValue, so it needs no separate field.
				Return Me.ContactID.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.ContactID.HasValue
				If value = False Then
					Me.ContactID = Nothing
				Else
					Me.ContactID = Nothing
				End If
				Me.RaisePropertyChanged("ContactID_IsChecked")
				Me.RaisePropertyChanged("ContactID_Visible")
				Me.PropertyModified(Of Boolean)("ContactID_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property ContactID_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ContactID")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Hidden in read-only views when no contact is set.
							If Me.ContactID.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ContactID_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ContactID")
				If result = "" Then result = "Enter ContactID"
				Return result
			End Get
		End Property
#End Region

#Region "ContactJoined Property"

		''' <summary>
		''' ContactJoined (Formatted)
		''' </summary>
		Public ReadOnly Property ContactJoined_Formatted() As String 
			Get
				' A user formatting hook wins. Otherwise the date is formatted with the current UI
				' culture's month names.
				Dim result As String = ""
				If Me.UserGetFormattedValue("ContactJoined", result) = False Then
					' The pattern yields a two-digit day, abbreviated month name and two-digit
					' year, joined by hyphens. When ContactJoined has no value the result stays
					' "", so blank dates show as empty text.
					If Me.ContactJoined.HasValue = True Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactJoined)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' ContactJoined
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "ContactJoined")>
		Public Property ContactJoined() As Date?
			Get
				' Design-mode sample date, parsed by CDate so designers can render the field.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				If Me.ItemModel IsNot Nothing Then
					' A missing model or a model without a joined date both give Nothing, which
					' the Formatted and Visible properties treat as blank.
					If Me.ItemModel.ContactJoined.HasValue Then Return Me.ItemModel.ContactJoined Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Date?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date? = Me.ItemModel.ContactJoined
					' Three notifications are raised because the formatted text and read-only
					' visibility are both derived from this value.
					If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.ContactJoined, value, "ContactJoined") Then
						Me.RaisePropertyChanged("ContactJoined")
						Me.RaisePropertyChanged("ContactJoined_Formatted")
						Me.RaisePropertyChanged("ContactJoined_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date?)("ContactJoined", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ContactJoined_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the joined-date column.
				If Me.UserGetLabelDsc("ContactJoined", result) = False Then result = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
				Return result
			End Get
		End Property
		Public Property ContactJoined_IsChecked() As Boolean
			Get
				' True when a joined date is present.
				Return Me.ContactJoined.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.ContactJoined.HasValue
				If value = False Then
					' Unchecking clears the date through the ContactJoined setter, so the usual
					' modification bookkeeping and value notifications also run.
					Me.ContactJoined = Nothing
				Else
					' Checking fills in today's date with the time part removed
					' (DateTime.Now.Date), again through the main setter.
					Me.ContactJoined = CDate(System.DateTime.Now.Date)
				End If
				' The IsChecked and Visible notifications are raised here even when the inner
				' setter made no change, so checkbox bindings refresh after every assignment.
				Me.RaisePropertyChanged("ContactJoined_IsChecked")
				Me.RaisePropertyChanged("ContactJoined_Visible")
				' Records the check-state change with the HasValue from before the assignment, in
				' addition to what the ContactJoined setter already reported.
				Me.PropertyModified(Of Boolean)("ContactJoined_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property ContactJoined_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ContactJoined")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Read-only views hide an absent joined date.
							If Me.ContactJoined.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ContactJoined_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ContactJoined")
				If result = "" Then result = "Enter ContactJoined"
				Return result
			End Get
		End Property
#End Region

#Region "DateBooked Property"

		''' <summary>
		''' DateBooked (Formatted)
		''' </summary>
		Public ReadOnly Property DateBooked_Formatted() As String 
			Get
				' Same formatting route as ContactJoined: the user hook first, then culture-aware
				' formatting.
				Dim result As String = ""
				If Me.UserGetFormattedValue("DateBooked", result) = False Then
					' Nothing formats as "". Any present date uses the day-month-year pattern
					' shown above.
					If Me.DateBooked.HasValue = True Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateBooked)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' DateBooked
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "DateBooked")>
		Public Property DateBooked() As Date?
			Get
				' Design-mode sample date for DateBooked.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.DateBooked.HasValue Then Return Me.ItemModel.DateBooked Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Date?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date? = Me.ItemModel.DateBooked
					' Besides the value, DateBooked_Formatted and DateBooked_Visible are notified
					' because both are computed from it.
					If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.DateBooked, value, "DateBooked") Then
						Me.RaisePropertyChanged("DateBooked")
						Me.RaisePropertyChanged("DateBooked_Formatted")
						Me.RaisePropertyChanged("DateBooked_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date?)("DateBooked", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property DateBooked_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the booked-date column.
				If Me.UserGetLabelDsc("DateBooked", result) = False Then result = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
				Return result
			End Get
		End Property
		Public Property DateBooked_IsChecked() As Boolean
			Get
				' True when a booking date is present.
				Return Me.DateBooked.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.DateBooked.HasValue
				If value = False Then
					' Clearing goes through the DateBooked setter, so it also marks the model and
					' item as modified.
					Me.DateBooked = Nothing
				Else
					' Checking sets the booking date to today at midnight, local time.
					Me.DateBooked = CDate(System.DateTime.Now.Date)
				End If
				Me.RaisePropertyChanged("DateBooked_IsChecked")
				Me.RaisePropertyChanged("DateBooked_Visible")
				' Reports the checkbox change with the prior HasValue state.
				Me.PropertyModified(Of Boolean)("DateBooked_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property DateBooked_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("DateBooked")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' In a read-only view an unset booking date hides the field.
							If Me.DateBooked.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property DateBooked_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("DateBooked")
				If result = "" Then result = "Enter DateBooked"
				Return result
			End Get
		End Property
#End Region

#Region "FromDate Property"

		''' <summary>
		''' FromDate (Formatted)
		''' </summary>
		Public ReadOnly Property FromDate_Formatted() As String 
			Get
				' A user formatter takes priority over the built-in date pattern.
				Dim result As String = ""
				If Me.UserGetFormattedValue("FromDate", result) = False Then
					' FromDate is non-nullable, so there is no HasValue guard. A row without a
					' model formats Date.MinValue rather than showing empty text.
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' FromDate
		''' </summary>
		<VSEditor("tblConsultationEvent", "FromDate")>
		Public Property FromDate() As Date
			Get
				' Design-mode sample date for FromDate.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				' Return Nothing on a Date gives Date.MinValue, which is the sentinel the Visible
				' check below tests for.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.FromDate Else Return Nothing
			End Get
			Set(value As Date)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date = Me.ItemModel.FromDate
					' Notifies the value and its formatted text. FromDate_Visible is not notified
					' because it only changes across the Date.MinValue boundary.
					If Me.ChangePropertyValue(Of Date)(Me.ItemModel.FromDate, value, "FromDate") Then
						Me.RaisePropertyChanged("FromDate")
						Me.RaisePropertyChanged("FromDate_Formatted")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date)("FromDate", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property FromDate_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the event start date.
				If Me.UserGetLabelDsc("FromDate", result) = False Then result = XperiosLanguage.GetLanguageString("FromDate", "From Date")
				Return result
			End Get
		End Property
		Public ReadOnly Property FromDate_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("FromDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' A Date.MinValue value, as produced when no model is attached, counts
							' as empty and hides the field in read-only views.
							If Me.FromDate = Date.MinValue Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property FromDate_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("FromDate")
				If result = "" Then result = "Enter FromDate"
				Return result
			End Get
		End Property
#End Region

#Region "PupilFirstName Property"

		''' <summary>
		''' PupilFirstName
		''' </summary>
		<VSEditor("", "PupilFirstName", MaxLength:=30)>
		Public Property PupilFirstName() As String
			Get
				' Design-mode sample text for the pupil's first name.
				If Bootstrapper.IsDesignMode = True Then Return "(PupilFirstName Value)"
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.PupilFirstName Else Return Nothing
			End Get
			Set(value As String)
				' Nothing is ignored here too, so the stored first name can only be replaced by
				' another string, including "".
				If value IsNot Nothing Then
					If Me.ItemModel IsNot Nothing Then
						Dim oldValue As String = Me.ItemModel.PupilFirstName
						' Only the value is notified. The read-only visibility below reads the
						' value fresh each time it is asked.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then Me.RaisePropertyChanged("PupilFirstName")
						Me.ItemModel.MarkAsModified()
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						Me.PropertyModified(Of String)("PupilFirstName", oldValue, True)
					End If
				End If
			End Set
		End Property
		Public ReadOnly Property PupilFirstName_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the pupil first name.
				If Me.UserGetLabelDsc("PupilFirstName", result) = False Then result = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
				Return result
			End Get
		End Property
		Public ReadOnly Property PupilFirstName_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("PupilFirstName")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Hidden in read-only views when the first name is Nothing or "".
							If Me.PupilFirstName = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property PupilFirstName_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("PupilFirstName")
				If result = "" Then result = "Enter PupilFirstName"
				Return result
			End Get
		End Property
#End Region

#Region "PupilLastName Property"

		''' <summary>
		''' PupilLastName
		''' </summary>
		<VSEditor("", "PupilLastName", MaxLength:=30)>
		Public Property PupilLastName() As String
			Get
				' Design-mode sample text for the pupil's last name.
				If Bootstrapper.IsDesignMode = True Then Return "(PupilLastName Value)"
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.PupilLastName Else Return Nothing
			End Get
			Set(value As String)
				' Nothing assignments are skipped, in the same way as the other string setters.
				If value IsNot Nothing Then
					If Me.ItemModel IsNot Nothing Then
						Dim oldValue As String = Me.ItemModel.PupilLastName
						' Raises the value notification only when ChangePropertyValue reports a
						' change.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.PupilLastName, value, "PupilLastName") Then Me.RaisePropertyChanged("PupilLastName")
						Me.ItemModel.MarkAsModified()
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						Me.PropertyModified(Of String)("PupilLastName", oldValue, True)
					End If
				End If
			End Set
		End Property
		Public ReadOnly Property PupilLastName_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the pupil last name.
				If Me.UserGetLabelDsc("PupilLastName", result) = False Then result = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
				Return result
			End Get
		End Property
		Public ReadOnly Property PupilLastName_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("PupilLastName")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' A blank or missing last name hides the field in read-only mode.
							If Me.PupilLastName = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property PupilLastName_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("PupilLastName")
				If result = "" Then result = "Enter PupilLastName"
				Return result
			End Get
		End Property
#End Region

#Region "SessionFromDate Property"

		''' <summary>
		''' SessionFromDate (Formatted)
		''' </summary>
		Public ReadOnly Property SessionFromDate_Formatted() As String 
			Get
				' Same formatting route for the session start: the user hook first.
				Dim result As String = ""
				If Me.UserGetFormattedValue("SessionFromDate", result) = False Then
					' Non-nullable, so an unset value formats Date.MinValue instead of producing
					' "".
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SessionFromDate)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' SessionFromDate
		''' </summary>
		<VSEditor("tblConsultationEventSession", "SessionFromDate")>
		Public Property SessionFromDate() As Date
			Get
				' Design-mode sample date for the session start.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				' Nothing converts to Date.MinValue for this non-nullable Date.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SessionFromDate Else Return Nothing
			End Get
			Set(value As Date)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date = Me.ItemModel.SessionFromDate
					' The formatted text depends on this value, so it is notified alongside it.
					If Me.ChangePropertyValue(Of Date)(Me.ItemModel.SessionFromDate, value, "SessionFromDate") Then
						Me.RaisePropertyChanged("SessionFromDate")
						Me.RaisePropertyChanged("SessionFromDate_Formatted")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date)("SessionFromDate", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property SessionFromDate_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the session start date.
				If Me.UserGetLabelDsc("SessionFromDate", result) = False Then result = XperiosLanguage.GetLanguageString("SessionFromDate", "Session From Date")
				Return result
			End Get
		End Property
		Public ReadOnly Property SessionFromDate_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("SessionFromDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Date.MinValue is treated as no session start and hides the field in
							' read-only views.
							If Me.SessionFromDate = Date.MinValue Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property SessionFromDate_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("FromDate")
				If result = "" Then result = "Enter FromDate"
				Return result
			End Get
		End Property
#End Region

#Region "SessionNo Property"

		''' <summary>
		''' SessionNo
		''' </summary>
		<VSEditor("tblConsultationEventBooking", "SessionNo")>
		Public Property SessionNo() As Integer?
			Get
				' Design-mode sample session number.
				If Bootstrapper.IsDesignMode = True Then Return 1
				If Me.ItemModel IsNot Nothing Then
					' Nothing is returned both for a missing number and for a missing model.
					If Me.ItemModel.SessionNo.HasValue Then Return Me.ItemModel.SessionNo Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Integer?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Integer? = Me.ItemModel.SessionNo
					' SessionNo_Visible is notified because read-only visibility depends on the
					' number.
					If Me.ChangePropertyValue(Of Integer?)(Me.ItemModel.SessionNo, value, "SessionNo") Then
						Me.RaisePropertyChanged("SessionNo")
						Me.RaisePropertyChanged("SessionNo_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Integer?)("SessionNo", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property SessionNo_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the session number.
				If Me.UserGetLabelDsc("SessionNo", result) = False Then result = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
				Return result
			End Get
		End Property
		Public Property SessionNo_IsChecked() As Boolean
			Get
				' Checked whenever a session number is present, including 0.
				Return Me.SessionNo.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.SessionNo.HasValue
				If value = False Then
					Me.SessionNo = Nothing
				End If
				Me.RaisePropertyChanged("SessionNo_IsChecked")
				Me.RaisePropertyChanged("SessionNo_Visible")
				Me.PropertyModified(Of Boolean)("SessionNo_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property SessionNo_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("SessionNo")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' GetValueOrDefault maps Nothing to 0, so a read-only view hides both
							' a missing number and a number of 0.
							If Me.SessionNo.GetValueOrDefault() = 0 Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property SessionNo_ToolTip() As String
			Get
				' User tooltip first, then the default "Enter SessionNo" prompt.
				Dim result As String = Me.UserDefinedToolTip("SessionNo")
				If result = "" Then result = "Enter SessionNo"
				Return result
			End Get
		End Property
#End Region

#Region "SessionToDate Property"

		''' <summary>
		''' SessionToDate (Formatted)
		''' </summary>
		Public ReadOnly Property SessionToDate_Formatted() As String 
			Get
				' The user formatting hook first, then the culture-aware pattern.
				Dim result As String = ""
				If Me.UserGetFormattedValue("SessionToDate", result) = False Then
					' As with SessionFromDate, an unset value formats Date.MinValue because no
					' HasValue guard applies.
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SessionToDate)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' SessionToDate
		''' </summary>
		<VSEditor("tblConsultationEventSession", "SessionToDate")>
		Public Property SessionToDate() As Date
			Get
				' Design-mode sample date for the session end.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				' No model yields Date.MinValue through Return Nothing.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SessionToDate Else Return Nothing
			End Get
			Set(value As Date)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date = Me.ItemModel.SessionToDate
					' The value and its formatted text change together, so both are notified.
					If Me.ChangePropertyValue(Of Date)(Me.ItemModel.SessionToDate, value, "SessionToDate") Then
						Me.RaisePropertyChanged("SessionToDate")
						Me.RaisePropertyChanged("SessionToDate_Formatted")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date)("SessionToDate", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property SessionToDate_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the session end date.
				If Me.UserGetLabelDsc("SessionToDate", result) = False Then result = XperiosLanguage.GetLanguageString("SessionToDate", "Session To Date")
				Return result
			End Get
		End Property
		Public ReadOnly Property SessionToDate_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("SessionToDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Date.MinValue hides the session end in read-only views.
							If Me.SessionToDate = Date.MinValue Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property SessionToDate_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ToDate")
				If result = "" Then result = "Enter ToDate"
				Return result
			End Get
		End Property
#End Region

#Region "StartDateTime Property"

		''' <summary>
		''' StartDateTime (Formatted)
		''' </summary>
		Public ReadOnly Property StartDateTime_Formatted() As String 
			Get
				' The user hook can supply its own text for the start time.
				Dim result As String = ""
				If Me.UserGetFormattedValue("StartDateTime", result) = False Then
					' The pattern has no time component, so only the calendar date of
					' StartDateTime is shown. A missing value gives "".
					If Me.StartDateTime.HasValue = True Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' StartDateTime
		''' </summary>
		<VSEditor("tblDiary", "StartDateTime")>
		Public Property StartDateTime() As Date?
			Get
				' Design-mode sample value for the diary start.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				If Me.ItemModel IsNot Nothing Then
					' Nullable pass-through: an empty model value and a missing model both give
					' Nothing.
					If Me.ItemModel.StartDateTime.HasValue Then Return Me.ItemModel.StartDateTime Else Return Nothing
				Else
					Return Nothing
				End If
			End Get
			Set(value As Date?)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date? = Me.ItemModel.StartDateTime
					' Formatted and Visible are both derived from this value, so all three
					' notifications are raised.
					If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDateTime, value, "StartDateTime") Then
						Me.RaisePropertyChanged("StartDateTime")
						Me.RaisePropertyChanged("StartDateTime_Formatted")
						Me.RaisePropertyChanged("StartDateTime_Visible")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date?)("StartDateTime", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property StartDateTime_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the start date and time.
				If Me.UserGetLabelDsc("StartDateTime", result) = False Then result = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
				Return result
			End Get
		End Property
		Public Property StartDateTime_IsChecked() As Boolean
			Get
				' Checked when a start date and time exists.
				Return Me.StartDateTime.HasValue
			End Get
			Set(ByVal value As Boolean)
				Dim oldValue As Boolean = Me.StartDateTime.HasValue
				If value = False Then
					' Unchecking clears the start through the StartDateTime setter, so
					' modification tracking also runs.
					Me.StartDateTime = Nothing
				Else
					' Checking sets today's date at midnight, so any earlier time of day is lost.
					Me.StartDateTime = CDate(System.DateTime.Now.Date)
				End If
				Me.RaisePropertyChanged("StartDateTime_IsChecked")
				Me.RaisePropertyChanged("StartDateTime_Visible")
				' Reports the change in check state using the HasValue from before the assignment.
				Me.PropertyModified(Of Boolean)("StartDateTime_IsChecked", oldValue, True)
			End Set
		End Property
		Public ReadOnly Property StartDateTime_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("StartDateTime")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' An absent start hides the field in read-only views.
							If Me.StartDateTime.HasValue = False Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property StartDateTime_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("StartDateTime")
				If result = "" Then result = "Enter StartDateTime"
				Return result
			End Get
		End Property
#End Region

#Region "TeacherFirstName Property"

		''' <summary>
		''' TeacherFirstName
		''' </summary>
		<VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
		Public Property TeacherFirstName() As String
			Get
				If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.TeacherFirstName Else Return Nothing
			End Get
			Set(value As String)
				' Nothing is ignored, so the teacher's first name can be replaced but not nulled
				' through this property.
				If value IsNot Nothing Then
					If Me.ItemModel IsNot Nothing Then
						Dim oldValue As String = Me.ItemModel.TeacherFirstName
						' Only the value notification is raised, and only when ChangePropertyValue
						' reports a change.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherFirstName, value, "TeacherFirstName") Then Me.RaisePropertyChanged("TeacherFirstName")
						Me.ItemModel.MarkAsModified()
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						Me.PropertyModified(Of String)("TeacherFirstName", oldValue, True)
					End If
				End If
			End Set
		End Property
		Public ReadOnly Property TeacherFirstName_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the teacher first name.
				If Me.UserGetLabelDsc("TeacherFirstName", result) = False Then result = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
				Return result
			End Get
		End Property
		Public ReadOnly Property TeacherFirstName_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TeacherFirstName")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' A blank or missing teacher first name hides the field in read-only
							' views.
							If Me.TeacherFirstName = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property TeacherFirstName_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("FirstName")
				If result = "" Then result = "Enter FirstName"
				Return result
			End Get
		End Property
#End Region

#Region "TeacherID Property"

		''' <summary>
		''' TeacherID
		''' </summary>
		<VSEditor("tblConsultationEventSession", "TeacherID")>
		Public Property TeacherID() As Guid
			Get
				' Design-mode placeholder Guid for the teacher.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				' Non-nullable Guid, so without a model this returns Guid.Empty.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.TeacherID Else Return Nothing
			End Get
			Set(value As Guid)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid = Me.ItemModel.TeacherID
					' No visibility notification is needed because the default rule shows this
					' field in every mode.
					If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherID, value, "TeacherID") Then Me.RaisePropertyChanged("TeacherID")
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid)("TeacherID", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property TeacherID_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the teacher key.
				If Me.UserGetLabelDsc("TeacherID", result) = False Then result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
				Return result
			End Get
		End Property
		Public ReadOnly Property TeacherID_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TeacherID")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Both view modes show the teacher key under default settings. Only
							' the user hook hides it.
							Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property TeacherID_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("TeacherID")
				If result = "" Then result = "Enter TeacherID"
				Return result
			End Get
		End Property
#End Region

#Region "TeacherLastName Property"

		''' <summary>
		''' TeacherLastName
		''' </summary>
		<VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
		Public Property TeacherLastName() As String
			Get
				' Design-mode sample text for the teacher last name.
				If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.TeacherLastName Else Return Nothing
			End Get
			Set(value As String)
				' Nothing assignments are dropped before any bookkeeping runs.
				If value IsNot Nothing Then
					If Me.ItemModel IsNot Nothing Then
						Dim oldValue As String = Me.ItemModel.TeacherLastName
						' Raises the value notification only when ChangePropertyValue reports a
						' change.
						If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherLastName, value, "TeacherLastName") Then Me.RaisePropertyChanged("TeacherLastName")
						Me.ItemModel.MarkAsModified()
						If Me.Attached = True Then Me.ParentCollection.Modified = True
						Me.Modified = True
						Me.PropertyModified(Of String)("TeacherLastName", oldValue, True)
					End If
				End If
			End Set
		End Property
		Public ReadOnly Property TeacherLastName_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the teacher last name.
				If Me.UserGetLabelDsc("TeacherLastName", result) = False Then result = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
				Return result
			End Get
		End Property
		Public ReadOnly Property TeacherLastName_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TeacherLastName")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Read-only views hide a missing or empty teacher last name.
							If Me.TeacherLastName = "" Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property TeacherLastName_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("LastName")
				If result = "" Then result = "Enter LastName"
				Return result
			End Get
		End Property
#End Region

#Region "TimeSlotDuration Property"

		''' <summary>
		''' TimeSlotDuration
		''' </summary>
		<VSEditor("tblConsultationEvent", "TimeSlotDuration")>
		Public Property TimeSlotDuration() As Integer
			Get
				' Design-mode sample duration of 1.
				If Bootstrapper.IsDesignMode = True Then Return 1
				' Return Nothing on an Integer gives 0, so a missing model reads as a zero
				' duration.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.TimeSlotDuration Else Return Nothing
			End Get
			Set(value As Integer)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Integer = Me.ItemModel.TimeSlotDuration
					' Only the value is notified, although read-only visibility also depends on
					' whether the duration is 0.
					If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.TimeSlotDuration, value, "TimeSlotDuration") Then Me.RaisePropertyChanged("TimeSlotDuration")
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Integer)("TimeSlotDuration", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property TimeSlotDuration_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the time slot duration.
				If Me.UserGetLabelDsc("TimeSlotDuration", result) = False Then result = XperiosLanguage.GetLanguageString("TimeSlotDuration", "Time Slot Duration")
				Return result
			End Get
		End Property
		Public ReadOnly Property TimeSlotDuration_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TimeSlotDuration")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Comparing an Integer with Nothing compares with 0, so a duration of
							' 0, including the value returned when no model exists, hides the
							' field in read-only views.
							If Me.TimeSlotDuration = Nothing Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property TimeSlotDuration_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("TimeSlotDuration")
				If result = "" Then result = "Enter TimeSlotDuration"
				Return result
			End Get
		End Property
#End Region

#Region "ToDate Property"

		''' <summary>
		''' ToDate (Formatted)
		''' </summary>
		Public ReadOnly Property ToDate_Formatted() As String 
			Get
				' The user formatting hook first, then the built-in date pattern.
				Dim result As String = ""
				If Me.UserGetFormattedValue("ToDate", result) = False Then
					' Non-nullable, so an unset end date formats Date.MinValue rather than
					' producing "".
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
				End If
				Return result
			End Get
		End Property

		''' <summary>
		''' ToDate
		''' </summary>
		<VSEditor("tblConsultationEvent", "ToDate")>
		Public Property ToDate() As Date
			Get
				' Design-mode sample date for the event end.
				If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
				' Nothing becomes Date.MinValue for this Date.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ToDate Else Return Nothing
			End Get
			Set(value As Date)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Date = Me.ItemModel.ToDate
					' The value and its formatted text are notified together. Visibility is left
					' to be re-read.
					If Me.ChangePropertyValue(Of Date)(Me.ItemModel.ToDate, value, "ToDate") Then
						Me.RaisePropertyChanged("ToDate")
						Me.RaisePropertyChanged("ToDate_Formatted")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Date)("ToDate", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property ToDate_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the event end date.
				If Me.UserGetLabelDsc("ToDate", result) = False Then result = XperiosLanguage.GetLanguageString("ToDate", "To Date")
				Return result
			End Get
		End Property
		Public ReadOnly Property ToDate_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("ToDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Date.MinValue counts as no end date and hides the field in read-only
							' views.
							If Me.ToDate = Date.MinValue Then Return False Else Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property ToDate_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("ToDate")
				If result = "" Then result = "Enter ToDate"
				Return result
			End Get
		End Property
#End Region

#Region "TuitionApplicant Property"

		''' <summary>
		''' TuitionApplicant
		''' </summary>
		<VSEditor("tblTuitionApplicant", "TuitionApplicant")>
		Public Property TuitionApplicant() As Guid
			Get
				' Design-mode placeholder Guid for the applicant.
				If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				' Non-nullable Guid, so a missing model yields Guid.Empty.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.TuitionApplicant Else Return Nothing
			End Get
			Set(value As Guid)
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As Guid = Me.ItemModel.TuitionApplicant
					' Only the value notification is raised, since visibility below ignores the
					' value.
					If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then Me.RaisePropertyChanged("TuitionApplicant")
					Me.ItemModel.MarkAsModified()
					If Me.Attached = True Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified(Of Guid)("TuitionApplicant", oldValue, True)
				End If
			End Set
		End Property
		Public ReadOnly Property TuitionApplicant_Label() As String
			Get
				Dim result As String = ""
				' Caption lookup for the applicant key.
				If Me.UserGetLabelDsc("TuitionApplicant", result) = False Then result = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
				Return result
			End Get
		End Property
		Public ReadOnly Property TuitionApplicant_Visible() As Boolean
			Get
				Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHideField
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShowField
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultSettings
						If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
							' Always shown under default settings. The user hook is the only way
							' to hide it.
							Return True
						Else
							Return True
						End If
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property TuitionApplicant_ToolTip() As String
			Get
				Dim result As String = Me.UserDefinedToolTip("TuitionApplicant")
				If result = "" Then result = "Enter TuitionApplicant"
				Return result
			End Get
		End Property
#End Region

#End Region

	''' <summary>
	''' Parent Updateable ViewModel
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
		Get
			' Forwards to the owning collection's updateable parent. Without a collection, as in
			' design mode, the result is Nothing.
			If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	''' <summary>
	''' Parent Container ViewModel
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			' Forwards to the owning collection's container parent, or returns Nothing when the
			' item has no collection.
			If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' ConsultationEventSession_SelectByDebtorViewModel Constructor
	''' </summary>
	Public Sub New(ByVal ParentCollection As ConsultationEventSession_SelectByDebtorViewModelCollection, ByVal Attach As Boolean)
		' The base constructor runs first, so base-class state exists before the parent and
		' attachment are assigned.
		MyBase.New()
		' In design mode no collection link is made, so ParentCollection stays Nothing and the
		' Attached flag keeps its base-class value.
		If Bootstrapper.IsDesignMode = False Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Attached items add themselves to the collection's VmList here, so callers must not
			' add them again. Detached items stay outside the list and never set the collection's
			' Modified flag.
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If
		' The item type text is set unconditionally, including in design mode.
		Me.ItemTypeDsc = "ConsultationEventSession_SelectByDebtors"
		' InitialiseViewModel and then DefineMenuToolBar run last, after the parent and attachment
		' state have been set.
		Me.InitialiseViewModel()
		Me.DefineMenuToolBar()
	End Sub

	''' <summary>
	''' ConsultationEventSession_SelectByDebtorViewModel Design Mode Instance
	''' </summary>
	Public Shared ReadOnly Property ConsultationEventSession_SelectByDebtorViewModel_DesignMode() As ConsultationEventSession_SelectByDebtorViewModel
		Get
			' Builds a sample instance over a new, empty collection with Attach set to True.
			' Outside design mode this also places the instance in that collection's VmList.
			Dim vm As ConsultationEventSession_SelectByDebtorViewModel = New ConsultationEventSession_SelectByDebtorViewModel(New ConsultationEventSession_SelectByDebtorViewModelCollection, True)
			Dim m As ConsultationEventSession_SelectByDebtorModel = New ConsultationEventSession_SelectByDebtorModel()
			' A blank model is assigned directly to ItemModelBase so ItemModel is not Nothing. In
			' design mode the value getters still return their placeholders instead of the model's
			' values.
			vm.ItemModelBase = m
			Return vm
		End Get
	End Property

End Class
