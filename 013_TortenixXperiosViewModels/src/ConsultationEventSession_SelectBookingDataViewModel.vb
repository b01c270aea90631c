' Wraps one booking-selection row model for a consultation event session and exposes each of its
' columns to a bound view as a group of properties. Each group has the value itself, plus Label,
' Visible and ToolTip companions, and for some columns Formatted and IsChecked companions. Every
' read and write passes through ItemModel. A setter that reaches the model marks the model, this
' item and, when attached, the owning collection as modified, then reports the old value through
' PropertyModified. Labels, tool tips, formatted text and visibility each ask a user-defined hook
' first and fall back to built-in text or rules. The constructor never assigns a model, so callers
' must set ItemModel before the properties hold real data.
Imports System.Threading
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports XperiosShared = Tortenix.Xperios.Shared

''' <summary>
''' Item view model for a single ConsultationEventSession_SelectBookingDataModel. ItemModelBase,
''' ParentListCollection, Attached, Modified, ViewMode, IsDesignMode and the User* hooks are used
''' throughout but not declared in this class. Every column follows the same getter, setter and
''' companion pattern, so a change to that pattern usually has to be repeated for every column.
''' </summary>
Public Class ConsultationEventSession_SelectBookingDataViewModel
    Inherits ListItemBaseViewModel

#Region "Public Properties"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. The setters flag this collection as Modified
    ''' and the constructor adds the item to its VmList, so it must be the
    ''' ConsultationEventSession_SelectBookingDataViewModelCollection that owns this item.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventSession_SelectBookingDataViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. Every data property treats a Nothing model as "no model
    ''' yet": getters return the default of their type and setters drop the incoming value without
    ''' raising anything or flagging anything as modified.
    ''' </summary>
    Public Property ItemModel As ConsultationEventSession_SelectBookingDataModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ConsultationEventSession_SelectBookingDataModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"

    ''' <summary>
    ''' Nullable Guid column. In design mode the getter returns a fixed value without reading the
    ''' model. When ItemModel is Nothing the getter reaches End Get without a Return, so Visual
    ''' Basic returns the default for Guid?, which is Nothing.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "BookingTuitionApplicant")>
    Public Property BookingTuitionApplicant() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Both inner branches give back the model's current value: a present Guid is
                ' returned as is and an absent one as Nothing. The HasValue test therefore does
                ' not change the result.
                If ItemModel IsNot Nothing Then
                    If ItemModel.BookingTuitionApplicant.HasValue Then
                        Return ItemModel.BookingTuitionApplicant
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' The write sequence is the same for every column. It captures the old value, applies
            ' the new one through ChangePropertyValue, and raises notifications only when that
            ' call returns True. _Visible is raised here too because view-only visibility for this
            ' column depends on whether it is empty.
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid? = ItemModel.BookingTuitionApplicant
                If ChangePropertyValue(ItemModel.BookingTuitionApplicant, value, "BookingTuitionApplicant") Then
                    RaisePropertyChanged("BookingTuitionApplicant")
                    RaisePropertyChanged("BookingTuitionApplicant_Visible")
                End If
                ' The model, the owning collection (only when Attached) and this item are flagged
                ' as modified even when ChangePropertyValue returned False. Writing back the value
                ' already held still counts as an edit.
                ItemModel.MarkAsModified()
                ' ParentCollection is only dereferenced when Attached is True, and the constructor
                ' sets Attached only outside design mode. This keeps design-time instances away
                ' from the parent.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the value captured before the ChangePropertyValue
                ' call, under the same property name that the notification uses.
                PropertyModified("BookingTuitionApplicant", Old_Value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc runs first. When it returns True, whatever it left in UserLabelDsc is shown.
    ''' When it returns False, the language lookup runs with the column key and the English fallback
    ''' text given as the second argument.
    ''' </summary>
    Public ReadOnly Property BookingTuitionApplicant_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("BookingTuitionApplicant", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BookingTuitionApplicant", "Booking Tuition Applicant")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion to BookingTuitionApplicant. Reading it returns True exactly when a value
    ''' is present. Writing it goes through the BookingTuitionApplicant setter, so the value-level
    ''' notifications and modified flags come from there.
    ''' </summary>
    Public Property BookingTuitionApplicant_IsChecked() As Boolean
        Get
            Return BookingTuitionApplicant.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' OldValue is the presence flag before the write. It is reported to PropertyModified
            ' under the _IsChecked name, in addition to the value-level PropertyModified call that
            ' the inner setter makes.
            Dim OldValue As Boolean = BookingTuitionApplicant.HasValue
            If value = False Then BookingTuitionApplicant = Nothing Else BookingTuitionApplicant = Nothing
            ' These two notifications and the PropertyModified call run whatever the inner setter
            ' did, including when the value did not change.
            RaisePropertyChanged("BookingTuitionApplicant_IsChecked")
            RaisePropertyChanged("BookingTuitionApplicant_Visible")
            PropertyModified("BookingTuitionApplicant_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The user hook decides first: UserHides gives False and UserShows gives True. Any result
    ''' other than the three listed values gives False. NotSet drops out of the Select to the final
    ''' Return True unless the view is view-only and the value is empty. For example, NotSet with
    ''' ViewOnly and no value gives False, while NotSet in any other view mode with no value gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property BookingTuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingTuitionApplicant")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not BookingTuitionApplicant.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Asks UserDefinedToolTip with the key "TuitionApplicant", the same key that
    ''' TuitionApplicant_ToolTip uses, so one user tool tip text serves both properties.
    ''' </summary>
    Public ReadOnly Property BookingTuitionApplicant_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("TuitionApplicant")
            ' The Visual Basic = operator on strings treats Nothing as equal to "", so a Nothing
            ' result from UserDefinedToolTip also gets the default "Enter …" text.
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter TuitionApplicant"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column. When ItemModel is Nothing, Return Nothing converts to the default
    ''' Guid value rather than to a null.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEvent")>
    Public Property ConsultationEvent() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Single-line If form of the model read: a missing model yields the type default
                ' instead of throwing.
                If ItemModel IsNot Nothing Then Return ItemModel.ConsultationEvent Else Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Uses the same write sequence as BookingTuitionApplicant, but only the
            ' ConsultationEvent notification is raised on a change. No _Visible notification is
            ' sent for this column.
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid = ItemModel.ConsultationEvent
                If ChangePropertyValue(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then RaisePropertyChanged("ConsultationEvent")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEvent", Old_Value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback text "Consultation Event" is also the fallback used by
    ''' ConsultationEventDsc_Label, so both columns show the same default caption until one of them
    ''' gets a user or language label.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEvent", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' For this column the NotSet branch makes no emptiness test, so NotSet gives True in every
    ''' view mode. Only UserHides and unlisted hook results hide it.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ConsultationEvent")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ConsultationEvent"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. The design-mode value, the Nothing-model behaviour and the write
    ''' sequence all match BookingTuitionApplicant.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
    Public Property ConsultationEventBooking() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ConsultationEventBooking.HasValue Then
                        Return ItemModel.ConsultationEventBooking
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid? = ItemModel.ConsultationEventBooking
                ' On a change, _Visible is raised alongside the value because the view-only
                ' visibility test below reads HasValue on this column.
                If ChangePropertyValue(ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
                    RaisePropertyChanged("ConsultationEventBooking")
                    RaisePropertyChanged("ConsultationEventBooking_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEventBooking", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventBooking_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEventBooking", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion. Reading it reflects HasValue, and writing it routes through the
    ''' ConsultationEventBooking setter before raising the checkbox and visibility notifications.
    ''' </summary>
    Public Property ConsultationEventBooking_IsChecked() As Boolean
        Get
            Return ConsultationEventBooking.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = ConsultationEventBooking.HasValue
            If value = False Then ConsultationEventBooking = Nothing Else ConsultationEventBooking = Nothing
            RaisePropertyChanged("ConsultationEventBooking_IsChecked")
            RaisePropertyChanged("ConsultationEventBooking_Visible")
            PropertyModified("ConsultationEventBooking_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same decision order as the other visibility properties. In view-only mode with a
    ''' NotSet hook, an absent booking Guid hides the field.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not ConsultationEventBooking.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ConsultationEventBooking_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ConsultationEventBooking")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ConsultationEventBooking"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String column. The VSEditor attribute records a maximum length of 100 for editors. Nothing
    ''' in this class enforces that length when a value is set.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc() As String
        Get
            If IsDesignMode Then
                Return "(ConsultationEventDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ConsultationEventDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored completely: the model keeps its text and no
            ' notification, modified flag or PropertyModified call happens. An empty string is
            ' applied like any other value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim Old_Value As String = ItemModel.ConsultationEventDsc
                    ' Only the value notification is raised here, even though
                    ' ConsultationEventDsc_Visible depends on this text in view-only mode.
                    If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then RaisePropertyChanged("ConsultationEventDsc")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("ConsultationEventDsc", Old_Value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventDsc_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEventDsc", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
        Get
            ' In view-only mode the test below uses =, so both Nothing and an empty string count
            ' as empty and hide the field when the hook returns NotSet.
            Select Case UserCodeCheckVisibility("ConsultationEventDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If ConsultationEventDsc = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ConsultationEventDsc")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ConsultationEventDsc"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column. It follows the ConsultationEvent pattern: the default Guid is
    ''' returned when there is no model, and only the value notification is raised on a change.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
    Public Property ConsultationEventSession() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.ConsultationEventSession Else Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid = ItemModel.ConsultationEventSession
                If ChangePropertyValue(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then RaisePropertyChanged("ConsultationEventSession")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEventSession", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventSession_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEventSession", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' As with ConsultationEvent_Visible, NotSet makes no emptiness test here, so the field is
    ''' visible in every view mode unless the hook hides it or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ConsultationEventSession")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ConsultationEventSession"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. It follows the BookingTuitionApplicant pattern, including the _Visible
    ''' notification on change and the HasValue-based view-only test.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ContactID")>
    Public Property ContactID() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ContactID.HasValue Then
                        Return ItemModel.ContactID
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid? = ItemModel.ContactID
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ContactID", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ContactID", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for ContactID. Its getter reflects HasValue, and its setter writes
    ''' through the ContactID setter before raising the checkbox and visibility notifications.
    ''' </summary>
    Public Property ContactID_IsChecked() As Boolean
        Get
            Return ContactID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = ContactID.HasValue
            If value = False Then ContactID = Nothing Else ContactID = Nothing
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            PropertyModified("ContactID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not ContactID.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ContactID")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ContactID"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for DateBooked. A user formatting hook wins when it returns True. Otherwise a
    ''' present date is formatted with dd-MMM-yy in the current UI culture: a two-digit day, that
    ''' culture's abbreviated month name and a two-digit year. With no hook result and no date, the
    ''' initial "" is returned. This is the reason for the System.Threading import.
    ''' </summary>
    Public ReadOnly Property DateBooked_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("DateBooked", FormattedValue) Then
                ' The HasValue guard keeps an absent date rendering as an empty string instead of
                ' a formatted default date.
                If DateBooked.HasValue Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable DateTime column. In design mode it returns a fixed date parsed by CDate, which
    ''' reads the text using the current culture's date rules.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "DateBooked")>
    Public Property DateBooked() As DateTime?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.DateBooked.HasValue Then
                        Return ItemModel.DateBooked
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime? = ItemModel.DateBooked
                ' On a change, three notifications fire: the value, the formatted text that is
                ' derived from it, and visibility, which depends on whether a value is present.
                If ChangePropertyValue(ItemModel.DateBooked, value, "DateBooked") Then
                    RaisePropertyChanged("DateBooked")
                    RaisePropertyChanged("DateBooked_Formatted")
                    RaisePropertyChanged("DateBooked_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateBooked", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateBooked_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("DateBooked", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for DateBooked. It is the one place that creates a value from nothing, as
    ''' the setter below shows.
    ''' </summary>
    Public Property DateBooked_IsChecked() As Boolean
        Get
            Return DateBooked.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = DateBooked.HasValue
            ' Checking fills DateBooked with the current local date at midnight (Date.Now.Date),
            ' and unchecking clears it. Both paths run through the DateBooked setter, so the
            ' Formatted and Visible notifications follow from there as well.
            If value = False Then DateBooked = Nothing Else DateBooked = Date.Now.Date
            RaisePropertyChanged("DateBooked_IsChecked")
            RaisePropertyChanged("DateBooked_Visible")
            PropertyModified("DateBooked_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateBooked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateBooked")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not DateBooked.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DateBooked_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("DateBooked")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter DateBooked"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. It follows the BookingTuitionApplicant pattern for design mode, reads,
    ''' writes and the _Visible notification.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.DiaryID.HasValue Then
                        Return ItemModel.DiaryID
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid? = ItemModel.DiaryID
                If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                    RaisePropertyChanged("DiaryID")
                    RaisePropertyChanged("DiaryID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DiaryID", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("DiaryID", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for DiaryID. Its getter reflects HasValue, and its setter writes through
    ''' DiaryID before raising the checkbox and visibility notifications and reporting the old
    ''' presence flag.
    ''' </summary>
    Public Property DiaryID_IsChecked() As Boolean
        Get
            Return DiaryID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = DiaryID.HasValue
            If value = False Then DiaryID = Nothing Else DiaryID = Nothing
            RaisePropertyChanged("DiaryID_IsChecked")
            RaisePropertyChanged("DiaryID_Visible")
            PropertyModified("DiaryID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not DiaryID.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("DiaryID")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter DiaryID"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for FromDate. Because FromDate is a non-nullable DateTime, there is no presence
    ''' check here. Without a user hook result the date is always formatted, so a missing model
    ''' shows the formatted default DateTime rather than an empty string.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("FromDate", FormattedValue) Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable DateTime column. When ItemModel is Nothing, Return Nothing converts to the
    ''' default DateTime value.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "FromDate")>
    Public Property FromDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.FromDate Else Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime = ItemModel.FromDate
                ' On a change, the value and the Formatted text are refreshed together. No
                ' _Visible notification is raised for this column.
                If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") Then
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FromDate", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("FromDate", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In view-only mode with a NotSet hook, FromDate = Nothing compares against
                    ' the default DateTime. Only an unset date hides the field, and any real date
                    ' keeps it visible.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If FromDate = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("FromDate")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter FromDate"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Integer column. Design mode returns 1, and a missing model gives 0, because Return Nothing
    ''' converts to the Integer default.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "GapDuration")>
    Public Property GapDuration() As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.GapDuration Else Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Integer = ItemModel.GapDuration
                If ChangePropertyValue(ItemModel.GapDuration, value, "GapDuration") Then RaisePropertyChanged("GapDuration")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GapDuration", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GapDuration_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("GapDuration", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("GapDuration", "Gap Duration")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the usual hook-first order. The view-only emptiness test for this column
    ''' treats zero as empty.
    ''' </summary>
    Public ReadOnly Property GapDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GapDuration")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' GapDuration = Nothing is the same comparison as GapDuration = 0. In
                    ' view-only mode with a NotSet hook, a value of 0 hides the field, while 10 or
                    ' even -5 keeps it visible.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If GapDuration = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property GapDuration_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("GapDuration")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter GapDuration"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String column whose VSEditor attribute names no table and a maximum length of 30. Reads and
    ''' writes still go through ItemModel like every other column.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            If IsDesignMode Then
                Return "(PupilFirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored, as in the other string setters. A real change also
            ' raises _Visible, because view-only visibility for this column depends on the text
            ' being non-empty.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim Old_Value As String = ItemModel.PupilFirstName
                    If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        RaisePropertyChanged("PupilFirstName")
                        RaisePropertyChanged("PupilFirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("PupilFirstName", Old_Value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("PupilFirstName", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' With a NotSet hook in view-only mode, both Nothing and "" hide the field because of how the
    ''' = operator compares strings in Visual Basic.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If PupilFirstName = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("PupilFirstName")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter PupilFirstName"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String column with the same rules as PupilFirstName: no table in the VSEditor attribute, a
    ''' maximum length of 30, Nothing ignored on write, and _Visible raised on change.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            If IsDesignMode Then
                Return "(PupilLastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim Old_Value As String = ItemModel.PupilLastName
                    If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                        RaisePropertyChanged("PupilLastName")
                        RaisePropertyChanged("PupilLastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("PupilLastName", Old_Value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("PupilLastName", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same view-only emptiness rule as PupilFirstName_Visible, applied to the last name.
    ''' </summary>
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If PupilLastName = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("PupilLastName")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter PupilLastName"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for the non-nullable SessionFromDate. It always formats as dd-MMM-yy when no
    ''' user hook supplies text, so a missing model shows the formatted default DateTime.
    ''' </summary>
    Public ReadOnly Property SessionFromDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("SessionFromDate", FormattedValue) Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionFromDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable DateTime column. It follows the FromDate pattern: the default DateTime when
    ''' there is no model, and value plus Formatted notifications on change.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "SessionFromDate")>
    Public Property SessionFromDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.SessionFromDate Else Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime = ItemModel.SessionFromDate
                If ChangePropertyValue(ItemModel.SessionFromDate, value, "SessionFromDate") Then
                    RaisePropertyChanged("SessionFromDate")
                    RaisePropertyChanged("SessionFromDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionFromDate", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SessionFromDate_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("SessionFromDate", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SessionFromDate", "Session From Date")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property SessionFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionFromDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In view-only mode with a NotSet hook, only the default DateTime counts as
                    ' empty for this column.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If SessionFromDate = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Looks up the user tool tip under "FromDate", the same key FromDate_ToolTip uses, so the two
    ''' columns share both the user text and the "Enter FromDate" fallback.
    ''' </summary>
    Public ReadOnly Property SessionFromDate_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("FromDate")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter FromDate"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nullable Integer column. Design mode returns 1, and a missing model reaches End Get with no
    ''' Return, which yields Nothing for Integer?.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "SessionNo")>
    Public Property SessionNo() As Integer?
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.SessionNo.HasValue Then
                        Return ItemModel.SessionNo
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Integer? = ItemModel.SessionNo
                ' On a change, the value and _Visible notifications are raised. The view-only test
                ' reads this number, so visibility can flip when the value moves to or from 0.
                If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                    RaisePropertyChanged("SessionNo_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionNo", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("SessionNo", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for SessionNo. Reading it reports HasValue.
    ''' </summary>
    Public Property SessionNo_IsChecked() As Boolean
        Get
            Return SessionNo.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = SessionNo.HasValue
            ' Only unchecking writes anything: it sets SessionNo to Nothing through the setter.
            ' Checking leaves SessionNo exactly as it was, but the two notifications and the
            ' PropertyModified call below still run.
            If value = False Then SessionNo = Nothing
            RaisePropertyChanged("SessionNo_IsChecked")
            RaisePropertyChanged("SessionNo_Visible")
            PropertyModified("SessionNo_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' GetValueOrDefault maps Nothing to 0, so in view-only mode with a NotSet hook
                    ' both an absent number and 0 hide the field. For example, Nothing gives
                    ' hidden, 0 gives hidden and 2 gives visible.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If SessionNo.GetValueOrDefault() = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("SessionNo")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter SessionNo"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for the non-nullable SessionToDate. It is built the same way as
    ''' SessionFromDate_Formatted, including formatting the default DateTime when there is no model.
    ''' </summary>
    Public ReadOnly Property SessionToDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("SessionToDate", FormattedValue) Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionToDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable DateTime column. The write sequence raises the value and Formatted
    ''' notifications on a change, and the modified flags are set regardless.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "SessionToDate")>
    Public Property SessionToDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.SessionToDate Else Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime = ItemModel.SessionToDate
                If ChangePropertyValue(ItemModel.SessionToDate, value, "SessionToDate") Then
                    RaisePropertyChanged("SessionToDate")
                    RaisePropertyChanged("SessionToDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionToDate", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SessionToDate_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("SessionToDate", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SessionToDate", "Session To Date")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property SessionToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionToDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In view-only mode with a NotSet hook, the field hides only when
                    ' SessionToDate equals the default DateTime.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If SessionToDate = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reads the user tool tip stored under "ToDate", which ToDate_ToolTip also uses, so both
    ''' columns show the same text.
    ''' </summary>
    Public ReadOnly Property SessionToDate_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ToDate")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ToDate"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDateTime. The dd-MMM-yy pattern keeps only the date, so any time of
    ''' day held in the value does not appear. An absent value with no hook result gives "".
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("StartDateTime", FormattedValue) Then
                If StartDateTime.HasValue Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable DateTime column. On a change, the setter refreshes the value, Formatted and Visible
    ''' notifications together, as DateBooked does.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime() As DateTime?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.StartDateTime.HasValue Then
                        Return ItemModel.StartDateTime
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime? = ItemModel.StartDateTime
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                    RaisePropertyChanged("StartDateTime_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("StartDateTime", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("StartDateTime", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for StartDateTime. It has the same shape as DateBooked_IsChecked.
    ''' </summary>
    Public Property StartDateTime_IsChecked() As Boolean
        Get
            Return StartDateTime.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = StartDateTime.HasValue
            ' Checking stores the current local date with a midnight time, and unchecking clears
            ' the value. Either way the StartDateTime setter supplies the value-level
            ' notifications and modified flags.
            If value = False Then StartDateTime = Nothing Else StartDateTime = Date.Now.Date
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            PropertyModified("StartDateTime_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In view-only mode with a NotSet hook, an absent StartDateTime hides the field. A hook result
    ''' of UserShows overrides that.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not StartDateTime.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("StartDateTime")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter StartDateTime"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String column with a maximum length of 30 recorded in VSEditor. Assigning Nothing is
    ''' ignored, and a change raises only the value notification.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get
            If IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TeacherFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim Old_Value As String = ItemModel.TeacherFirstName
                    If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then RaisePropertyChanged("TeacherFirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("TeacherFirstName", Old_Value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("TeacherFirstName", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' With a NotSet hook in view-only mode, both Nothing and "" hide the field.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If TeacherFirstName = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The user tool tip key is "FirstName" rather than the property name, and the fallback text
    ''' follows that key.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("FirstName")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter FirstName"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column. It follows the ConsultationEvent pattern: the default Guid when
    ''' there is no model, and only the value notification on change.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.TeacherID Else Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then RaisePropertyChanged("TeacherID")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherID", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("TeacherID", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' NotSet makes no emptiness test for this column, so the field is visible in every view mode
    ''' unless the hook returns UserHides or an unlisted value.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("TeacherID")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter TeacherID"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String column with the same rules as TeacherFirstName: a maximum length of 30, Nothing
    ''' ignored on write, and a single value notification on change.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName() As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TeacherLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim Old_Value As String = ItemModel.TeacherLastName
                    If ChangePropertyValue(ItemModel.TeacherLastName, value, "TeacherLastName") Then RaisePropertyChanged("TeacherLastName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("TeacherLastName", Old_Value, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("TeacherLastName", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If TeacherLastName = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The user tool tip key is "LastName", and the default text follows that key rather than the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property TeacherLastName_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("LastName")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter LastName"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Integer column. Design mode returns 1, a missing model gives 0, and a change raises only the
    ''' value notification.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "TimeSlotDuration")>
    Public Property TimeSlotDuration() As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.TimeSlotDuration Else Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Integer = ItemModel.TimeSlotDuration
                If ChangePropertyValue(ItemModel.TimeSlotDuration, value, "TimeSlotDuration") Then RaisePropertyChanged("TimeSlotDuration")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TimeSlotDuration", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TimeSlotDuration_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("TimeSlotDuration", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TimeSlotDuration", "Time Slot Duration")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property TimeSlotDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeSlotDuration")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' TimeSlotDuration = Nothing means TimeSlotDuration = 0. In view-only mode
                    ' with a NotSet hook, a duration of 0 hides the field and any other number
                    ' shows it.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If TimeSlotDuration = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property TimeSlotDuration_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("TimeSlotDuration")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter TimeSlotDuration"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for the non-nullable ToDate. User hook text wins, and otherwise the date is
    ''' always formatted as dd-MMM-yy in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ToDate", FormattedValue) Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable DateTime column. It follows the FromDate pattern for defaults and
    ''' notifications.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ToDate")>
    Public Property ToDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.ToDate Else Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As DateTime = ItemModel.ToDate
                If ChangePropertyValue(ItemModel.ToDate, value, "ToDate") Then
                    RaisePropertyChanged("ToDate")
                    RaisePropertyChanged("ToDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ToDate", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("ToDate", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In view-only mode with a NotSet hook, only the default DateTime counts as
                    ' empty here.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If ToDate = Nothing Then Return False

                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("ToDate")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter ToDate"
            Return UserToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. It follows the BookingTuitionApplicant pattern, including raising
    ''' _Visible on a change.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionApplicant.HasValue Then
                        Return ItemModel.TuitionApplicant
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim Old_Value As Guid? = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                    RaisePropertyChanged("TuitionApplicant_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TuitionApplicant", Old_Value, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant", UserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for TuitionApplicant. Its getter reflects HasValue, and its setter routes
    ''' through the TuitionApplicant setter before raising the checkbox and visibility
    ''' notifications.
    ''' </summary>
    Public Property TuitionApplicant_IsChecked() As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = TuitionApplicant.HasValue
            If value = False Then TuitionApplicant = Nothing Else TuitionApplicant = Nothing
            RaisePropertyChanged("TuitionApplicant_IsChecked")
            RaisePropertyChanged("TuitionApplicant_Visible")
            PropertyModified("TuitionApplicant_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Usual hook-first visibility. In view-only mode with a NotSet hook, an absent applicant Guid
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserHides
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserShows
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'this is the test for visibility, if the property is empty and in view only mode then return false
                        If Not TuitionApplicant.HasValue Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim UserToolTipDsc As String = UserDefinedToolTip("TuitionApplicant")
            If UserToolTipDsc = "" Then UserToolTipDsc = "Enter TuitionApplicant"
            Return UserToolTipDsc
        End Get
    End Property
#End Region


#End Region


    ''' <summary>
    ''' Passes through to the owning collection's updateable parent. It returns Nothing when no
    ''' collection is set instead of throwing, so callers must handle a Nothing result.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, but for the container parent exposed by the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode, the constructor stores the owning collection and the Attach flag, and
    ''' it adds the item to the collection's VmList only when Attach is True. In design mode none of
    ''' that happens. The item type text and the two initialisation calls run in both modes. No
    ''' model is assigned here, so callers set ItemModel afterwards.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ConsultationEventSession_SelectBookingDataViewModelCollection, ByVal Attach As Boolean)
        'Attach to parent collection         
        If Not IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' The item joins VmList before InitialiseViewModel and DefineMenuToolBar run, so
                ' the collection already lists it during initialisation.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set before the two initialisation calls, so it is already in place when
        ' they run.
        ItemTypeDsc = "ConsultationEventSession_SelectBookingDatas"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a sample instance for designers. It passes a new collection with Attach True, but
    ''' when IsDesignMode is set the constructor skips attaching and the collection is not used.
    ''' </summary>
    Public Shared ReadOnly Property ConsultationEventSession_SelectBookingDataViewModel_DesignMode() As ConsultationEventSession_SelectBookingDataViewModel
        Get
            Dim obj As New ConsultationEventSession_SelectBookingDataViewModel(New ConsultationEventSession_SelectBookingDataViewModelCollection, True)
            ' A new empty model is assigned after construction, following the rule that the
            ' constructor itself never supplies one.
            obj.ItemModelBase = New ConsultationEventSession_SelectBookingDataModel
            Return obj
        End Get
    End Property

End Class
