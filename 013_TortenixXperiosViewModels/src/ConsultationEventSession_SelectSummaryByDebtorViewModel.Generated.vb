' Wraps one row of a consultation-event-session summary in a bindable list item whose properties
' read from and write to a typed model held in the base class's ItemModelBase. Each data setter
' follows the same sequence: guard against a missing model, remember the old value, hand the new
' one to ChangePropertyValue, raise change notifications for the property and any derived
' _Formatted or _Visible companions, mark the model, the item and (when attached) the parent
' collection as modified, and finally report through PropertyModified. The companion _Label,
' _Visible, _ToolTip and _Formatted properties first ask a user-level hook for an override and
' only then fall back to built-in defaults. The constructor links the item to its collection
' before initialisation runs, and design mode short-circuits every getter with a placeholder so a
' designer can render the item without data.
#Region "Generated Code"

Imports System
Imports System.Collections.Immutable
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Diagnostics
Imports System.Drawing
Imports System.Linq
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports System.Threading.Thread
Imports System.Threading.Tasks.Task
Imports System.Xml.Schema
Imports System.Xml.XPath
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' List item view model for one summary row. Every data property is a thin pass-through to
''' ItemModel, so the item holds no copy of the values; dirty tracking is split between the model
''' (MarkAsModified), this item (Modified) and the owning collection (Modified). A maintainer adding
''' a field should copy the full setter sequence, since skipping any step leaves one of those three
''' flags out of step with the others.
''' </summary>
Public Class ConsultationEventSession_SelectSummaryByDebtorViewModel
  Inherits ListItemBaseViewModel

  Public Overloads ReadOnly Property ParentCollection As ConsultationEventSession_SelectSummaryByDebtorViewModelCollection
    Get
      ' DirectCast gives Nothing when ParentListCollection is Nothing, so callers must still check
      ' for Nothing. If the base holds a collection of some other type, DirectCast throws an
      ' InvalidCastException rather than returning Nothing.
      Return DirectCast(Me.ParentListCollection, ConsultationEventSession_SelectSummaryByDebtorViewModelCollection)
    End Get
  End Property


  ''' <summary>
  ''' Typed face of ItemModelBase. Assigning here simply stores the model in the base. Reading casts
  ''' it back, and the cast throws if a different model type was stored through ItemModelBase
  ''' directly. Until a model is assigned, every getter below returns Nothing or a type default, and
  ''' every setter exits without doing anything.
  ''' </summary>
  Public Overloads Property ItemModel As ConsultationEventSession_SelectSummaryByDebtorModel
    Get
      Return DirectCast(Me.ItemModelBase, ConsultationEventSession_SelectSummaryByDebtorModel)
    End Get
    Set(value As ConsultationEventSession_SelectSummaryByDebtorModel)
      Me.ItemModelBase = value
    End Set
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ActivityPlanDsc
  '''Activity Plan.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc",
            MaxLength:=100)>
  Public Property ActivityPlanDsc As String
    Get
      ' Under a designer no model exists, so a recognisable placeholder string is returned instead
      ' of touching ItemModel.
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanDsc Value)"
      End If
      ' With no model attached the getter falls through and returns Nothing, which the string
      ' comparisons in ActivityPlanDsc_Visible treat as empty.
      If ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlanDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so nothing is raised and no flags change. To
      ' blank the field, bindings must assign an empty string instead.
      If value Is Nothing Then Exit Property
      ' Exiting here, before any bookkeeping, means a write to an item with no model never marks
      ' the item or its collection as modified.
      If Me.ItemModel Is Nothing Then Exit Property
      ' The previous value is read before ChangePropertyValue runs, because after that call the
      ' model already holds the new value and PropertyModified needs the old one.
      Dim old_ActivityPlanDsc As String = ItemModel.ActivityPlanDsc
      ' Change notification is raised only when ChangePropertyValue reports True, so bound
      ' controls are refreshed only for an actual change.
      If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
        RaisePropertyChanged("ActivityPlanDsc")
      End If
      ' These dirty-flag steps sit outside the If above, so they run whether or not
      ' ChangePropertyValue reported a change. Assigning the current value again still marks the
      ' model and the item.
      Me.ItemModel.MarkAsModified()
      ' Only attached items push the dirty state up to the collection. An item constructed with
      ' Attach set to False keeps its Modified flag to itself, so the collection will not see the
      ' edit.
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' Runs last, after the model and all flags are updated, so any handler behind
      ' PropertyModified sees the new value in the model and the old value in its argument.
      PropertyModified("ActivityPlanDsc", old_ActivityPlanDsc, True)
    End Set
  End Property


  ''' <summary>
  ''' UserGetLabelDsc fills res through its second argument and returns True when a user-defined
  ''' caption exists. Only on False does the language lookup run, with the English text as the
  ''' default for the key.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ActivityPlanDsc", res) Then
        res = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Maps the user visibility rule to a Boolean. Hidden and Visible are absolute. IfNotBlank hides
  ''' an empty value only in ReadOnly view mode, so in edit modes the field stays on screen for
  ''' entry. For example, in ReadOnly mode with ActivityPlanDsc Nothing, the VB comparison Nothing =
  ''' "" is True, so the result is False.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            If ActivityPlanDsc = "" Then Return False
          End If
          Return True
        ' Any enum value not listed above, including one added later, hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins. An empty or Nothing result from UserDefinedToolTip counts as
  ''' empty under VB string comparison and falls back to the generic prompt.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ActivityPlanDsc")
      If res = "" Then
        res = "Enter ActivityPlanDsc"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's BookingTuitionApplicant
  '''Booking Tuition Applicant.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "BookingTuitionApplicant")>
  Public Property BookingTuitionApplicant As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        ' The HasValue test means an empty Nullable in the model comes back as Nothing from the
        ' Return at the end, never as a Guid built from a missing value.
        If ItemModel.BookingTuitionApplicant.HasValue Then
          Return ItemModel.BookingTuitionApplicant
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_BookingTuitionApplicant As System.Nullable(Of System.Guid) = ItemModel.BookingTuitionApplicant
      ' The _Visible notification is raised along with the value because IfNotBlank visibility
      ' depends on HasValue. A change between empty and set can therefore show or hide the field
      ' in ReadOnly mode.
      If Me.ChangePropertyValue(Me.ItemModel.BookingTuitionApplicant, value, "BookingTuitionApplicant") Then
        RaisePropertyChanged("BookingTuitionApplicant")
        RaisePropertyChanged("BookingTuitionApplicant_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("BookingTuitionApplicant", old_BookingTuitionApplicant, True)
    End Set
  End Property

  Public ReadOnly Property BookingTuitionApplicant_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("BookingTuitionApplicant", res) Then
        res = XperiosLanguage.GetLanguageString("BookingTuitionApplicant", "Booking Tuition Applicant")
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' The getter reports whether BookingTuitionApplicant currently holds a value, which makes it
  ''' suitable for an optional-value check box.
  ''' </summary>
  Public Property BookingTuitionApplicant_IsChecked As Boolean
    Get
      Return BookingTuitionApplicant.HasValue
    End Get
    Set(value As Boolean)
      ' The checked state before the change is captured so that PropertyModified receives it as
      ' the old value. The assignments that follow go through the BookingTuitionApplicant setter,
      ' which performs that property's own dirty bookkeeping as well.
      Dim was_set As Boolean = BookingTuitionApplicant.HasValue
      If value = False Then
        BookingTuitionApplicant = Nothing
      Else
        BookingTuitionApplicant = Nothing
      End If
      ' These notifications and the PropertyModified call run on every assignment, even when the
      ' checked state is unchanged.
      RaisePropertyChanged("BookingTuitionApplicant_IsChecked")
      RaisePropertyChanged("BookingTuitionApplicant_Visible")
      PropertyModified("BookingTuitionApplicant_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property BookingTuitionApplicant_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("BookingTuitionApplicant")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' In ReadOnly mode an empty Nullable hides the field under the IfNotBlank rule. A Guid
            ' that is set keeps it visible whatever its value.
            If BookingTuitionApplicant.HasValue = False Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property BookingTuitionApplicant_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("TuitionApplicant")
      If res = "" Then
        res = "Enter TuitionApplicant"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ConsultationEvent
  '''Consultation Event.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "ConsultationEvent")>
  Public Property ConsultationEvent As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ConsultationEvent
      End If
      ' Returning Nothing from a non-nullable Guid property yields the Guid type's default value,
      ' not a null reference.
      Return Nothing
    End Get
    Set(value As System.Guid)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ConsultationEvent As System.Guid = ItemModel.ConsultationEvent
      If Me.ChangePropertyValue(Me.ItemModel.ConsultationEvent, value, "ConsultationEvent") Then
        RaisePropertyChanged("ConsultationEvent")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ConsultationEvent", old_ConsultationEvent, True)
    End Set
  End Property


  Public ReadOnly Property ConsultationEvent_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEvent", res) Then
        res = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property ConsultationEvent_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ConsultationEvent")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          ' The Guid here is not nullable, so no blank test is applied and IfNotBlank leaves the
          ' field visible in every view mode.
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEvent_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ConsultationEvent")
      If res = "" Then
        res = "Enter ConsultationEvent"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ConsultationEventBooking
  '''Consultation Event Booking.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
  Public Property ConsultationEventBooking As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.ConsultationEventBooking.HasValue Then
          Return ItemModel.ConsultationEventBooking
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ConsultationEventBooking As System.Nullable(Of System.Guid) = ItemModel.ConsultationEventBooking
      ' As with BookingTuitionApplicant, _Visible is refreshed with the value because the
      ' IfNotBlank rule reads HasValue.
      If Me.ChangePropertyValue(Me.ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
        RaisePropertyChanged("ConsultationEventBooking")
        RaisePropertyChanged("ConsultationEventBooking_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ConsultationEventBooking", old_ConsultationEventBooking, True)
    End Set
  End Property

  Public ReadOnly Property ConsultationEventBooking_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEventBooking", res) Then
        res = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
      End If
      Return res
    End Get
  End Property

  Public Property ConsultationEventBooking_IsChecked As Boolean
    Get
      Return ConsultationEventBooking.HasValue
    End Get
    Set(value As Boolean)
      Dim was_set As Boolean = ConsultationEventBooking.HasValue
      If value = False Then
        ConsultationEventBooking = Nothing
      Else
        ' This assignment goes through the ConsultationEventBooking setter, so that setter's
        ' model, item and collection flags are updated before the check box notifications below.
        ConsultationEventBooking = Nothing
      End If
      RaisePropertyChanged("ConsultationEventBooking_IsChecked")
      RaisePropertyChanged("ConsultationEventBooking_Visible")
      PropertyModified("ConsultationEventBooking_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ConsultationEventBooking")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' An unset booking hides the field only when the view is ReadOnly and the rule is
            ' IfNotBlank.
            If ConsultationEventBooking.HasValue = False Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEventBooking_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ConsultationEventBooking")
      If res = "" Then
        res = "Enter ConsultationEventBooking"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ConsultationEventDsc
  '''Consultation Event.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "ConsultationEventDsc",
            MaxLength:=100)>
  Public Property ConsultationEventDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ConsultationEventDsc Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ConsultationEventDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' The same Nothing guard as the other string setters applies here, so clearing the
      ' description takes an empty string.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ConsultationEventDsc As String = ItemModel.ConsultationEventDsc
      If Me.ChangePropertyValue(Me.ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then
        RaisePropertyChanged("ConsultationEventDsc")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ConsultationEventDsc", old_ConsultationEventDsc, True)
    End Set
  End Property


  Public ReadOnly Property ConsultationEventDsc_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEventDsc", res) Then
        res = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ConsultationEventDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' Both Nothing and an empty string hide the description in ReadOnly mode, because VB
            ' string equality treats them alike.
            If ConsultationEventDsc = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEventDsc_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ConsultationEventDsc")
      If res = "" Then
        res = "Enter ConsultationEventDsc"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ConsultationEventSession
  '''Consultation Event Session.
  ''' </summary>
  <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
  Public Property ConsultationEventSession As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ConsultationEventSession
      End If
      ' With no model the getter yields the default Guid, and ConsultationEventSession_Visible
      ' does not test the value in any case.
      Return Nothing
    End Get
    Set(value As System.Guid)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ConsultationEventSession As System.Guid = ItemModel.ConsultationEventSession
      If Me.ChangePropertyValue(Me.ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then
        RaisePropertyChanged("ConsultationEventSession")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ConsultationEventSession", old_ConsultationEventSession, True)
    End Set
  End Property


  Public ReadOnly Property ConsultationEventSession_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEventSession", res) Then
        res = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ConsultationEventSession")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          ' The ReadOnly branch is empty, so IfNotBlank and Visible give the same result for this
          ' identifier.
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ConsultationEventSession")
      If res = "" Then
        res = "Enter ConsultationEventSession"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' The user hook may supply its own text. Otherwise a set value is formatted with the current UI
  ''' culture as a two-digit day, an abbreviated month name from that culture and a two-digit year,
  ''' which drops any time part. An unset value yields an empty string, not a formatted default
  ''' date.
  ''' </summary>
  Public ReadOnly Property ContactJoined_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("ContactJoined", res) Then
        If ContactJoined.HasValue Then
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactJoined)
        End If
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ContactJoined
  '''Contact Joined.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "ContactJoined")>
  Public Property ContactJoined As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time date is parsed from a string literal by CType, which uses the current
        ' culture's date conventions.
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.ContactJoined.HasValue Then
          Return ItemModel.ContactJoined
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.DateTime))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ContactJoined As System.Nullable(Of System.DateTime) = ItemModel.ContactJoined
      ' Both derived properties are refreshed along with the value: the formatted text changes
      ' with the date, and visibility can flip when the value moves between set and unset.
      If Me.ChangePropertyValue(Me.ItemModel.ContactJoined, value, "ContactJoined") Then
        RaisePropertyChanged("ContactJoined")
        RaisePropertyChanged("ContactJoined_Formatted")
        RaisePropertyChanged("ContactJoined_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ContactJoined", old_ContactJoined, True)
    End Set
  End Property

  Public ReadOnly Property ContactJoined_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ContactJoined", res) Then
        res = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
      End If
      Return res
    End Get
  End Property

  Public Property ContactJoined_IsChecked As Boolean
    Get
      Return ContactJoined.HasValue
    End Get
    Set(value As Boolean)
      ' Checking the box stamps today's date with the time cleared, and unchecking clears the
      ' value. Each path goes through the ContactJoined setter, so the formatted and visibility
      ' notifications come from there, and the ones below follow.
      Dim was_set As Boolean = ContactJoined.HasValue
      If value = False Then
        ContactJoined = Nothing
      Else
        ContactJoined = System.DateTime.Now.Date
      End If
      RaisePropertyChanged("ContactJoined_IsChecked")
      RaisePropertyChanged("ContactJoined_Visible")
      PropertyModified("ContactJoined_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property ContactJoined_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ContactJoined")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' In ReadOnly mode an unset join date hides the field under IfNotBlank.
            If ContactJoined.HasValue = False Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactJoined_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ContactJoined")
      If res = "" Then
        res = "Enter ContactJoined"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property DateBooked_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("DateBooked", res) Then
        ' Without this HasValue test, an unset booking date would be formatted as a date instead
        ' of yielding an empty string.
        If DateBooked.HasValue Then
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
        End If
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's DateBooked
  '''Date Booked.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "DateBooked")>
  Public Property DateBooked As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.DateBooked.HasValue Then
          Return ItemModel.DateBooked
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.DateTime))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_DateBooked As System.Nullable(Of System.DateTime) = ItemModel.DateBooked
      ' Raises the same three notifications as ContactJoined, since both the formatted text and
      ' visibility derive from this value.
      If Me.ChangePropertyValue(Me.ItemModel.DateBooked, value, "DateBooked") Then
        RaisePropertyChanged("DateBooked")
        RaisePropertyChanged("DateBooked_Formatted")
        RaisePropertyChanged("DateBooked_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("DateBooked", old_DateBooked, True)
    End Set
  End Property

  Public ReadOnly Property DateBooked_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("DateBooked", res) Then
        res = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
      End If
      Return res
    End Get
  End Property

  Public Property DateBooked_IsChecked As Boolean
    Get
      Return DateBooked.HasValue
    End Get
    Set(value As Boolean)
      Dim was_set As Boolean = DateBooked.HasValue
      If value = False Then
        DateBooked = Nothing
      Else
        ' The date assigned on check is today's date at midnight, so the time portion starts empty
        ' until it is edited.
        DateBooked = System.DateTime.Now.Date
      End If
      RaisePropertyChanged("DateBooked_IsChecked")
      RaisePropertyChanged("DateBooked_Visible")
      PropertyModified("DateBooked_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property DateBooked_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DateBooked")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' Same rule as the other nullable dates: in ReadOnly mode only an unset value hides
            ' the field.
            If DateBooked.HasValue = False Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateBooked_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("DateBooked")
      If res = "" Then
        res = "Enter DateBooked"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property FromDate_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("FromDate", res) Then
        ' FromDate is not nullable, so formatting happens without a HasValue test. With no model,
        ' FromDate returns DateTime.MinValue, which formats as that minimum date rather than an
        ' empty string.
        res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's FromDate
  '''From Date.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "FromDate")>
  Public Property FromDate As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.FromDate
      End If
      ' For a DateTime property, Nothing becomes DateTime.MinValue. That is the sentinel
      ' FromDate_Visible tests to treat the value as blank.
      Return Nothing
    End Get
    Set(value As System.DateTime)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_FromDate As System.DateTime = ItemModel.FromDate
      ' Only _Formatted is refreshed here. Visibility compares against MinValue, so a control
      ' bound to FromDate_Visible is not told when the date moves to or from that sentinel.
      If Me.ChangePropertyValue(Me.ItemModel.FromDate, value, "FromDate") Then
        RaisePropertyChanged("FromDate")
        RaisePropertyChanged("FromDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("FromDate", old_FromDate, True)
    End Set
  End Property


  Public ReadOnly Property FromDate_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("FromDate", res) Then
        res = XperiosLanguage.GetLanguageString("FromDate", "From Date")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property FromDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("FromDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' For example, in ReadOnly mode with IfNotBlank and no model, FromDate is MinValue, so
            ' the field is hidden. Any other date, however early, keeps it visible.
            If FromDate = System.DateTime.MinValue Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FromDate_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("FromDate")
      If res = "" Then
        res = "Enter FromDate"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's PupilFirstName
  ''' .
  ''' </summary>
  <VSEditor("", "PupilFirstName",
            MaxLength:=30)>
  Public Property PupilFirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilFirstName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.PupilFirstName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Nothing is ignored and the model keeps its current first name. The setter does not
      ' truncate to the attribute's MaxLength of 30.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_PupilFirstName As String = ItemModel.PupilFirstName
      If Me.ChangePropertyValue(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then
        RaisePropertyChanged("PupilFirstName")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("PupilFirstName", old_PupilFirstName, True)
    End Set
  End Property


  Public ReadOnly Property PupilFirstName_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("PupilFirstName", res) Then
        res = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilFirstName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' An empty first name, or Nothing from a missing model, hides the field in ReadOnly
            ' mode under IfNotBlank.
            If PupilFirstName = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("PupilFirstName")
      If res = "" Then
        res = "Enter PupilFirstName"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's PupilLastName
  ''' .
  ''' </summary>
  <VSEditor("", "PupilLastName",
            MaxLength:=30)>
  Public Property PupilLastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilLastName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.PupilLastName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Follows the shared string-setter sequence. A Nothing assignment is dropped before the old
      ' value is read.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_PupilLastName As String = ItemModel.PupilLastName
      If Me.ChangePropertyValue(Me.ItemModel.PupilLastName, value, "PupilLastName") Then
        RaisePropertyChanged("PupilLastName")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("PupilLastName", old_PupilLastName, True)
    End Set
  End Property


  Public ReadOnly Property PupilLastName_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("PupilLastName", res) Then
        res = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property PupilLastName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilLastName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' The last name is hidden on the same terms as the first name, so the two can be shown
            ' or hidden independently of each other.
            If PupilLastName = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("PupilLastName")
      If res = "" Then
        res = "Enter PupilLastName"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property SessionFromDate_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("SessionFromDate", res) Then
        ' SessionFromDate is non-nullable and is formatted whatever its value. When the model is
        ' missing, the text shows DateTime.MinValue in the culture's dd-MMM-yy form.
        res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionFromDate)
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's SessionFromDate
  '''Session From Date.
  ''' </summary>
  <VSEditor("tblConsultationEventSession", "SessionFromDate")>
  Public Property SessionFromDate As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.SessionFromDate
      End If
      Return Nothing
    End Get
    Set(value As System.DateTime)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_FromDate As System.DateTime = ItemModel.SessionFromDate
      ' As with FromDate, only the value and its formatted text are announced here.
      If Me.ChangePropertyValue(Me.ItemModel.SessionFromDate, value, "SessionFromDate") Then
        RaisePropertyChanged("SessionFromDate")
        RaisePropertyChanged("SessionFromDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("SessionFromDate", old_FromDate, True)
    End Set
  End Property


  Public ReadOnly Property SessionFromDate_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("SessionFromDate", res) Then
        res = XperiosLanguage.GetLanguageString("SessionFromDate", "Session From Date")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property SessionFromDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SessionFromDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' In ReadOnly mode, MinValue is treated as blank for this date, matching what the
            ' getter returns when there is no model.
            If SessionFromDate = System.DateTime.MinValue Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SessionFromDate_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("FromDate")
      If res = "" Then
        res = "Enter FromDate"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's SessionNo
  '''Session No.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "SessionNo")>
  Public Property SessionNo As System.Nullable(Of Integer)
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time session number is parsed from a literal, giving 1 so previews show a
        ' non-blank number.
        Return System.Int32.Parse("1")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.SessionNo.HasValue Then
          Return ItemModel.SessionNo
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Integer))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_SessionNo As System.Nullable(Of Integer) = ItemModel.SessionNo
      ' _Visible is refreshed along with the value because visibility depends both on HasValue and
      ' on whether the number is zero.
      If Me.ChangePropertyValue(Me.ItemModel.SessionNo, value, "SessionNo") Then
        RaisePropertyChanged("SessionNo")
        RaisePropertyChanged("SessionNo_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("SessionNo", old_SessionNo, True)
    End Set
  End Property

  Public ReadOnly Property SessionNo_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("SessionNo", res) Then
        res = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
      End If
      Return res
    End Get
  End Property

  Public Property SessionNo_IsChecked As Boolean
    Get
      Return SessionNo.HasValue
    End Get
    Set(value As Boolean)
      ' Unchecking clears SessionNo through its setter. Checking assigns nothing, so a row with no
      ' number stays unset, and the getter still reports False after the notifications.
      Dim was_set As Boolean = SessionNo.HasValue
      If value = False Then
        SessionNo = Nothing
      Else
      End If
      RaisePropertyChanged("SessionNo_IsChecked")
      RaisePropertyChanged("SessionNo_Visible")
      PropertyModified("SessionNo_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property SessionNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SessionNo")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' Nullable.Equals with the boxed literal 0 compares the underlying value, so a number
            ' of zero counts as blank. For example, in ReadOnly mode SessionNo = 0 hides the
            ' field, SessionNo = 3 shows it, and an unset number hides it.
            If SessionNo.HasValue = False OrElse SessionNo.Equals(0) Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SessionNo_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("SessionNo")
      If res = "" Then
        res = "Enter SessionNo"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property SessionToDate_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("SessionToDate", res) Then
        ' The session end is formatted without a HasValue test, because this property is a plain
        ' DateTime.
        res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionToDate)
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's SessionToDate
  '''Session To Date.
  ''' </summary>
  <VSEditor("tblConsultationEventSession", "SessionToDate")>
  Public Property SessionToDate As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.SessionToDate
      End If
      Return Nothing
    End Get
    Set(value As System.DateTime)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ToDate As System.DateTime = ItemModel.SessionToDate
      ' Like SessionFromDate, this setter refreshes only the value and its formatted form.
      If Me.ChangePropertyValue(Me.ItemModel.SessionToDate, value, "SessionToDate") Then
        RaisePropertyChanged("SessionToDate")
        RaisePropertyChanged("SessionToDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("SessionToDate", old_ToDate, True)
    End Set
  End Property


  Public ReadOnly Property SessionToDate_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("SessionToDate", res) Then
        res = XperiosLanguage.GetLanguageString("SessionToDate", "Session To Date")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property SessionToDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SessionToDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' MinValue doubles as the blank marker, so with no model the end date is hidden in
            ' ReadOnly mode.
            If SessionToDate = System.DateTime.MinValue Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SessionToDate_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ToDate")
      If res = "" Then
        res = "Enter ToDate"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim res As String = ""
      ' Although the value carries a time, the fallback format keeps only the day, month and year.
      ' A user hook through UserGetFormattedValue is the way to show the time.
      If Not Me.UserGetFormattedValue("StartDateTime", res) Then
        If StartDateTime.HasValue Then
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
        End If
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's StartDateTime
  '''Start Date Time.
  ''' </summary>
  <VSEditor("tblDiary", "StartDateTime")>
  Public Property StartDateTime As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.StartDateTime.HasValue Then
          Return ItemModel.StartDateTime
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.DateTime))
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_StartDateTime As System.Nullable(Of System.DateTime) = ItemModel.StartDateTime
      ' All three derived notifications are raised, so the formatted text and visibility follow a
      ' change between set and unset.
      If Me.ChangePropertyValue(Me.ItemModel.StartDateTime, value, "StartDateTime") Then
        RaisePropertyChanged("StartDateTime")
        RaisePropertyChanged("StartDateTime_Formatted")
        RaisePropertyChanged("StartDateTime_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("StartDateTime", old_StartDateTime, True)
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("StartDateTime", res) Then
        res = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      End If
      Return res
    End Get
  End Property

  Public Property StartDateTime_IsChecked As Boolean
    Get
      Return StartDateTime.HasValue
    End Get
    Set(value As Boolean)
      Dim was_set As Boolean = StartDateTime.HasValue
      If value = False Then
        StartDateTime = Nothing
      Else
        ' Checking sets today's date at midnight through the StartDateTime setter, which raises
        ' the formatted and visibility notifications before the two raised below.
        StartDateTime = System.DateTime.Now.Date
      End If
      RaisePropertyChanged("StartDateTime_IsChecked")
      RaisePropertyChanged("StartDateTime_Visible")
      PropertyModified("StartDateTime_IsChecked", was_set, True)
    End Set
  End Property


  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StartDateTime")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' An unset start hides the field only under IfNotBlank in ReadOnly mode. A set start
            ' at midnight still counts as present.
            If StartDateTime.HasValue = False Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("StartDateTime")
      If res = "" Then
        res = "Enter StartDateTime"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's TeacherFirstName
  ''' .
  ''' </summary>
  <VSEditor("tblContact", "TeacherFirstName",
            MaxLength:=30)>
  Public Property TeacherFirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.TeacherFirstName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' As with the other names, Nothing is dropped before the model is consulted. Clearing the
      ' name takes an empty string.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_TeacherFirstName As String = ItemModel.TeacherFirstName
      If Me.ChangePropertyValue(Me.ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
        RaisePropertyChanged("TeacherFirstName")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("TeacherFirstName", old_TeacherFirstName, True)
    End Set
  End Property


  Public ReadOnly Property TeacherFirstName_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("TeacherFirstName", res) Then
        res = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherFirstName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' The ReadOnly IfNotBlank rule hides an empty teacher first name, with Nothing from a
            ' missing model treated the same way.
            If TeacherFirstName = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("FirstName")
      If res = "" Then
        res = "Enter FirstName"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's TeacherID
  '''Teacher ID.
  ''' </summary>
  <VSEditor("tblDiary", "TeacherID")>
  Public Property TeacherID As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        ' A direct pass-through of the model's Guid. With no model the default Guid comes back,
        ' and TeacherID_Visible does not test the value.
        Return ItemModel.TeacherID
      End If
      Return Nothing
    End Get
    Set(value As System.Guid)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_Owner As System.Guid = ItemModel.TeacherID
      ' Apart from the local variable's name, this setter follows the same sequence as the other
      ' Guid setters and reports the previous identifier to PropertyModified.
      If Me.ChangePropertyValue(Me.ItemModel.TeacherID, value, "TeacherID") Then
        RaisePropertyChanged("TeacherID")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("TeacherID", old_Owner, True)
    End Set
  End Property


  Public ReadOnly Property TeacherID_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("TeacherID", res) Then
        res = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property TeacherID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          ' With no blank test for the non-nullable Guid, IfNotBlank leaves the identifier visible
          ' in every mode.
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherID_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("Owner")
      If res = "" Then
        res = "Enter Owner"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's TeacherLastName
  ''' .
  ''' </summary>
  <VSEditor("tblContact", "TeacherLastName",
            MaxLength:=30)>
  Public Property TeacherLastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.TeacherLastName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Shares the string-setter guards. A missing model or a Nothing value leaves every dirty
      ' flag untouched.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_TeacherLastName As String = ItemModel.TeacherLastName
      If Me.ChangePropertyValue(Me.ItemModel.TeacherLastName, value, "TeacherLastName") Then
        RaisePropertyChanged("TeacherLastName")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("TeacherLastName", old_TeacherLastName, True)
    End Set
  End Property


  Public ReadOnly Property TeacherLastName_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("TeacherLastName", res) Then
        res = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property TeacherLastName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherLastName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' A blank last name is hidden in ReadOnly mode independently of
            ' TeacherFirstName_Visible.
            If TeacherLastName = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherLastName_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("LastName")
      If res = "" Then
        res = "Enter LastName"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's TimeslotDuration
  '''Timeslot Duration.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "TimeslotDuration")>
  Public Property TimeslotDuration As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time duration is parsed from a literal, giving 1, so a preview never shows a
        ' blank duration.
        Return System.Int32.Parse("1")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.TimeSlotDuration
      End If
      ' For an Integer property Nothing becomes 0, so a missing model reads as a zero duration.
      Return Nothing
    End Get
    Set(value As Integer)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_TimeslotDuration As Integer = ItemModel.TimeSlotDuration
      ' Only the value itself is announced. TimeslotDuration_Visible is re-read only when
      ' something else triggers a refresh.
      If Me.ChangePropertyValue(Me.ItemModel.TimeSlotDuration, value, "TimeslotDuration") Then
        RaisePropertyChanged("TimeslotDuration")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("TimeslotDuration", old_TimeslotDuration, True)
    End Set
  End Property


  Public ReadOnly Property TimeslotDuration_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("TimeslotDuration", res) Then
        res = XperiosLanguage.GetLanguageString("TimeslotDuration", "Timeslot Duration")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property TimeslotDuration_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TimeslotDuration")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' Comparing an Integer with Nothing compares it with 0. For example, in ReadOnly mode
            ' with IfNotBlank a duration of 0 hides the field, while a duration of 15 shows it.
            If TimeslotDuration = Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TimeslotDuration_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("TimeslotDuration")
      If res = "" Then
        res = "Enter TimeslotDuration"
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property ToDate_Formatted As String
    Get
      Dim res As String = ""
      If Not Me.UserGetFormattedValue("ToDate", res) Then
        ' ToDate is a plain DateTime and is formatted unconditionally. The user hook is the only
        ' way to substitute custom text.
        res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
      End If
      Return res
    End Get
  End Property


  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's ToDate
  '''To Date.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "ToDate")>
  Public Property ToDate As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", System.DateTime)
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ToDate
      End If
      Return Nothing
    End Get
    Set(value As System.DateTime)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_ToDate As System.DateTime = ItemModel.ToDate
      ' Only ToDate and ToDate_Formatted are raised, as with the other non-nullable dates.
      If Me.ChangePropertyValue(Me.ItemModel.ToDate, value, "ToDate") Then
        RaisePropertyChanged("ToDate")
        RaisePropertyChanged("ToDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("ToDate", old_ToDate, True)
    End Set
  End Property


  Public ReadOnly Property ToDate_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("ToDate", res) Then
        res = XperiosLanguage.GetLanguageString("ToDate", "To Date")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property ToDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ToDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
            ' MinValue, which is also the value returned with no model, is the blank marker for
            ' the ReadOnly IfNotBlank rule.
            If ToDate = System.DateTime.MinValue Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ToDate_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("ToDate")
      If res = "" Then
        res = "Enter ToDate"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets a value indicating the ViewModel's TuitionApplicant
  '''Tuition Applicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
  Public Property TuitionApplicant As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        ' A non-nullable Guid read straight from the model. The default Guid is returned when no
        ' model is attached.
        Return ItemModel.TuitionApplicant
      End If
      Return Nothing
    End Get
    Set(value As System.Guid)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim old_TuitionApplicant As System.Guid = ItemModel.TuitionApplicant
      ' Follows the shared setter sequence, reporting the previous applicant identifier to
      ' PropertyModified after the flags are set.
      If Me.ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
        RaisePropertyChanged("TuitionApplicant")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified("TuitionApplicant", old_TuitionApplicant, True)
    End Set
  End Property


  Public ReadOnly Property TuitionApplicant_Label As String
    Get
      Dim res As String = ""
      If Not Me.UserGetLabelDsc("TuitionApplicant", res) Then
        res = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If
      Return res
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.IfNotBlank
          ' The empty ReadOnly branch leaves the applicant visible under IfNotBlank in every view
          ' mode.
          If Me.ViewMode = ViewModeEnum.ReadOnly Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ToolTip As String
    Get
      Dim res As String = Me.UserDefinedToolTip("TuitionApplicant")
      If res = "" Then
        res = "Enter TuitionApplicant"
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the owning collection. An item with no parent collection, as in design mode, gets
  ''' Nothing rather than an exception.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then Return Nothing
      Return Me.ParentCollection.ParentUpdateableViewModel
    End Get
  End Property


  ''' <summary>
  ''' Same delegation as ParentUpdateableViewModel, giving Nothing when the item has no collection.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then Return Nothing
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property


  ''' <summary>
  ''' Outside design mode the item is linked to its collection first, and Attach also appends it to
  ''' VmList with no duplicate check, so each attached construction adds one entry. Type
  ''' description, initialisation and menu definition follow in every mode. No model is assigned
  ''' here, so callers set ItemModel afterwards, and until then setters do nothing.
  ''' </summary>
  Public Sub New(ParentCollection As ConsultationEventSession_SelectSummaryByDebtorViewModelCollection, Attach As Boolean)
    If Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    Me.ItemTypeDsc = "ConsultationEventSession_SelectSummaryByDebtors"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  Public Shared ReadOnly Property ConsultationEventSession_SelectSummaryByDebtorViewModel_DesignMode As ConsultationEventSession_SelectSummaryByDebtorViewModel
    Get
      ' Builds a throwaway collection and an attached item. Under a designer the constructor skips
      ' linking, so this new collection is not attached to the item.
      Dim newVm = New ConsultationEventSession_SelectSummaryByDebtorViewModel(New ConsultationEventSession_SelectSummaryByDebtorViewModelCollection, True)
      Dim newModel As New ConsultationEventSession_SelectSummaryByDebtorModel
      ' Assigns an empty model through the base property so that ItemModel is not Nothing. Outside
      ' the designer, setters on this instance would then write into that empty model.
      newVm.ItemModelBase = newModel
      Return newVm
    End Get
  End Property

End Class
#End Region
