' Wraps one row model of the teacher-based attendee selection list as a bindable list item. Each
' data field is a property that reads from and writes to ItemModel, with _Label, _Visible and
' _ToolTip companions, and a _Formatted text form for the date fields. Every setter follows one
' pattern: keep the old value, let ChangePropertyValue decide whether the value changed, raise
' notifications for the field and its companions, then flag the model, this item and (when
' attached) the parent collection as modified. The item joins its parent collection's VmList on
' construction when attached, and reaches parent view models through that collection. In design
' mode the getters return fixed placeholder values and the constructor skips all parent wiring.
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
'''    ContainedBy ConsultationEvent_SelectAttendeesByTeacherViewModelCollection.
''' </summary>
Public Class ConsultationEvent_SelectAttendeesByTeacherViewModel
  Inherits ListItemBaseViewModel

#Region "Parent Collection and Item Classes"

  ''' <summary>
  ''' Gives a typed view of the base class's ParentListCollection. It is left unset when the item is
  ''' built in design mode, so callers here check it for Nothing before following it.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As ConsultationEvent_SelectAttendeesByTeacherViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Typed view of the base's ItemModelBase. Every field property below reads and writes through it
  ''' and does nothing when it is Nothing.
  ''' </summary>
  Public Shadows Property ItemModel As ConsultationEvent_SelectAttendeesByTeacherModel
    Get
      Return ItemModelBase
    End Get
    Set(value As ConsultationEvent_SelectAttendeesByTeacherModel)
      ItemModelBase = value
    End Set
  End Property

#End Region

#Region " ActivityPlanDsc "

  ''' <summary>
  ''' MaxLength:=100 is attribute metadata only; the setter below does not cut or reject longer
  ''' strings.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public Property ActivityPlanDsc() As String
    Get
      ' Design mode returns a visible placeholder string so a designer surface shows text without
      ' a model.
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ActivityPlanDsc
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so this field cannot be set to Nothing through the property;
      ' an empty string is accepted.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        ' The prior value is kept before ChangePropertyValue runs so that PropertyModified can
        ' report what the field held before the write.
        Dim OldValue = ItemModel.ActivityPlanDsc

        ' The Boolean result gates the notifications only. The modified flags below are set even
        ' when the new value equals the old one.
        Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc")
        If changed Then
          RaisePropertyChanged("ActivityPlanDsc")
          ' Visibility depends on whether the value is empty in Use mode, so the _Visible
          ' companion must be re-queried after a change.
          RaisePropertyChanged("ActivityPlanDsc_Visible")
        End If

        ' The dirty marking runs in order model, parent collection, item. The collection is
        ' flagged only when this item was attached to it, so a detached item does not make its
        ' collection look modified.
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        ' PropertyModified is called after every assignment attempt, with the field name and the
        ' value captured before the write.
        PropertyModified("ActivityPlanDsc", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      ' UserGetLabelDsc fills strLabel when it returns True. Otherwise the label falls back to the
      ' language lookup, with "Activity Plan" as the default text.
      Dim strLabel As String = ""
      If UserGetLabelDsc("ActivityPlanDsc", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
    Get
      ' The outcome follows the visibility setting: Hidden gives False and Visible gives True.
      ' UserDefined shows the field except in Use mode when it is empty. Any other setting gives
      ' False.
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' In Visual Basic, comparing a string with "" is True both for Nothing and for an
            ' empty string. A missing model therefore also hides the field in Use mode.
            If ActivityPlanDsc = "" Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      ' A user-defined tooltip wins. When it is empty, a fixed English "Enter ..." text built from
      ' the field name is returned; that text is not passed through the language lookup.
      Dim TipForField As String = UserDefinedToolTip("ActivityPlanDsc")
      If TipForField = "" Then Return "Enter ActivityPlanDsc"
      Return TipForField
    End Get
  End Property

#End Region

#Region " ConsultationEvent "

  <VSEditor("tblConsultationEvent", "ConsultationEvent")>
  Public Property ConsultationEvent() As Guid
    Get
      ' Design mode returns a fixed placeholder identifier instead of reading a model.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Return Nothing from a Guid property yields the Guid type's default value rather than a
      ' null, because Guid is a value type.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ConsultationEvent
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ConsultationEvent

        ' The setter has no Nothing guard here, unlike the string fields, since a Guid value
        ' cannot be Nothing.
        Dim changed As Boolean = ChangePropertyValue(Of Guid)(ItemModel.ConsultationEvent, value, "ConsultationEvent")
        If changed Then
          ' Only the field itself is notified, because this field's visibility does not depend on
          ' its value.
          RaisePropertyChanged("ConsultationEvent")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("ConsultationEvent", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsultationEvent_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("ConsultationEvent", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
    End Get
  End Property

  Public ReadOnly Property ConsultationEvent_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsultationEvent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' Under UserDefined this field is shown in both Use mode and other modes, so only Hidden
        ' or an unknown setting hides it.
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEvent_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("ConsultationEvent")
      If TipForField = "" Then Return "Enter ConsultationEvent"
      Return TipForField
    End Get
  End Property

#End Region

#Region " ConsultationEventSession "

  <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
  Public Property ConsultationEventSession() As Guid
    Get
      ' Design mode returns the same fixed placeholder identifier used for ConsultationEvent.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ConsultationEventSession
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ConsultationEventSession

        ' Same write pattern as ConsultationEvent: only the field is notified on change, while the
        ' modified flags are set on every call.
        Dim changed As Boolean = ChangePropertyValue(Of Guid)(ItemModel.ConsultationEventSession, value, "ConsultationEventSession")
        If changed Then
          RaisePropertyChanged("ConsultationEventSession")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("ConsultationEventSession", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsultationEventSession_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("ConsultationEventSession", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
    End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsultationEventSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          ' As with ConsultationEvent, UserDefined visibility never hides this field, whether or
          ' not it has a value.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("ConsultationEventSession")
      If TipForField = "" Then Return "Enter ConsultationEventSession"
      Return TipForField
    End Get
  End Property

#End Region

#Region " DateBooked "

  Public ReadOnly Property DateBooked_Formatted() As String
    Get
      ' UserGetFormattedValue can supply the display text. Otherwise a missing date shows as an
      ' empty string, and a present date uses dd-MMM-yy under the current UI culture. For example,
      ' the design-mode value 01-Jan-2000 renders as 01-Jan-00 under an English UI culture.
      Dim strFormatted As String = ""
      If UserGetFormattedValue("DateBooked", strFormatted) Then Return strFormatted
      If DateBooked Is Nothing Then Return ""
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
    End Get
  End Property

  <VSEditor("tblConsultationEventBooking", "DateBooked")>
  Public Property DateBooked() As Date?
    Get
      ' The design-mode placeholder comes from a string-to-Date conversion, which Visual Basic
      ' performs using the current culture's date parsing.
      If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
      If ItemModel Is Nothing Then Return Nothing
      ' Both branches return the model's nullable value unchanged, so a missing date comes back as
      ' Nothing.
      If ItemModel.DateBooked.HasValue Then Return ItemModel.DateBooked
      Return ItemModel.DateBooked
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.DateBooked

        ' On change, three notifications go out because the _Formatted text and the Use-mode
        ' visibility both derive from this value.
        Dim changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.DateBooked, value, "DateBooked")
        If changed Then
          RaisePropertyChanged("DateBooked")
          RaisePropertyChanged("DateBooked_Formatted")
          RaisePropertyChanged("DateBooked_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("DateBooked", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property DateBooked_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("DateBooked", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
    End Get
  End Property

  ''' <summary>
  ''' Checkbox-style view of whether DateBooked holds a value. Reading it never changes anything.
  ''' </summary>
  Public Property DateBooked_IsChecked() As Boolean
    Get
      Return DateBooked.HasValue
    End Get
    Set(ByVal value As Boolean)
      ' The old checked state is captured before the write so that PropertyModified gets the prior
      ' True/False.
      Dim OldValue = DateBooked.HasValue
      If value = False Then
        ' Clearing goes through the DateBooked property, so the full setter path runs:
        ' notifications, model marking and the parent and item modified flags.
        DateBooked = Nothing
      Else
        ' Checking stores today's date at midnight (Date.Now.Date drops the time). It does this
        ' even when a date was already present, so an existing date is replaced by today.
        DateBooked = Date.Now.Date
      End If
      ' These notifications are raised on every set, whether or not the checked state actually
      ' changed.
      RaisePropertyChanged("DateBooked_IsChecked")
      RaisePropertyChanged("DateBooked_Visible")
      PropertyModified("DateBooked_IsChecked", OldValue)
    End Set
  End Property

  Public ReadOnly Property DateBooked_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateBooked")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' A nullable date counts as empty when it is Nothing, so a booking with no date is
            ' hidden in Use mode under UserDefined visibility.
            If DateBooked Is Nothing Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateBooked_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("DateBooked")
      If TipForField = "" Then Return "Enter DateBooked"
      Return TipForField
    End Get
  End Property

#End Region

#Region " FromDate "

  Public ReadOnly Property FromDate_Formatted() As String
    Get
      Dim strFormatted As String = ""
      If UserGetFormattedValue("FromDate", strFormatted) Then Return strFormatted
      ' FromDate is a non-nullable Date, so there is no empty-text case. An unset value is
      ' formatted from the Date default and shows as 01-Jan-01.
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
    End Get
  End Property

  <VSEditor("tblConsultationEventSession", "FromDate")>
  Public Property FromDate() As Date
    Get
      If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
      ' Return Nothing in a Date property gives Date's default value, midnight on 1 January of
      ' year 1, not a null.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.FromDate
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.FromDate

        ' The generic argument is the non-nullable Date, matching the model field. No IsChecked
        ' companion exists because this field cannot be cleared.
        Dim changed As Boolean = ChangePropertyValue(Of Date)(ItemModel.FromDate, value, "FromDate")
        If changed Then
          RaisePropertyChanged("FromDate")
          RaisePropertyChanged("FromDate_Formatted")
          RaisePropertyChanged("FromDate_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("FromDate", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property FromDate_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("FromDate", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
    End Get
  End Property

  Public ReadOnly Property FromDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' For a non-nullable Date, = Nothing compares with Date's default value. A default
            ' FromDate is treated as "no value" and hidden in Use mode under UserDefined
            ' visibility.
            If FromDate = Nothing Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FromDate_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("FromDate")
      If TipForField = "" Then Return "Enter FromDate"
      Return TipForField
    End Get
  End Property

#End Region

#Region " PupilFirstName "

  ''' <summary>
  ''' The empty table name in the attribute is kept as declared. MaxLength:=30 is metadata only and
  ''' is not enforced by the setter.
  ''' </summary>
  <VSEditor("", "PupilFirstName", MaxLength:=30)>
  Public Property PupilFirstName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.PupilFirstName
    End Get
    Set(value As String)
      ' Nothing is ignored, as for the other string fields, so clearing the first name requires
      ' assigning an empty string.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilFirstName

        ' On change, the field and its _Visible companion are notified, because an empty name
        ' hides the field in Use mode.
        Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName")
        If changed Then
          RaisePropertyChanged("PupilFirstName")
          RaisePropertyChanged("PupilFirstName_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("PupilFirstName", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilFirstName_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("PupilFirstName", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' The string comparison treats Nothing and "" alike, so a blank or missing first name
            ' hides the field in Use mode.
            If PupilFirstName = "" Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("PupilFirstName")
      If TipForField = "" Then Return "Enter PupilFirstName"
      Return TipForField
    End Get
  End Property

#End Region

#Region " PupilLastName "

  <VSEditor("", "PupilLastName", MaxLength:=30)>
  Public Property PupilLastName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.PupilLastName
    End Get
    Set(value As String)
      ' Nothing is ignored, so the last name can only be emptied by assigning an empty string.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilLastName

        ' This is the same write pattern as PupilFirstName, ending with the modified flags and
        ' PropertyModified on every call.
        Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName")
        If changed Then
          RaisePropertyChanged("PupilLastName")
          RaisePropertyChanged("PupilLastName_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("PupilLastName", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilLastName_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("PupilLastName", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
    End Get
  End Property

  Public ReadOnly Property PupilLastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' A blank or missing last name hides the field in Use mode when visibility is
            ' UserDefined.
            If PupilLastName = "" Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("PupilLastName")
      If TipForField = "" Then Return "Enter PupilLastName"
      Return TipForField
    End Get
  End Property

#End Region

#Region " StartDateTime "

  Public ReadOnly Property StartDateTime_Formatted() As String
    Get
      Dim strFormatted As String = ""
      ' Only the date part is shown (dd-MMM-yy), even though the field name suggests a time. A
      ' missing value gives an empty string after any user-supplied formatting has been tried.
      If UserGetFormattedValue("StartDateTime", strFormatted) Then Return strFormatted
      If StartDateTime Is Nothing Then Return ""
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
    End Get
  End Property

  <VSEditor("tblDiary", "StartDateTime")>
  Public Property StartDateTime() As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
      If ItemModel Is Nothing Then Return Nothing
      ' Both branches return the model's nullable value as is, so Nothing passes straight through.
      If ItemModel.StartDateTime.HasValue Then Return ItemModel.StartDateTime
      Return ItemModel.StartDateTime
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.StartDateTime

        ' Three notifications are raised on change because the formatted text and the visibility
        ' both derive from this value.
        Dim changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.StartDateTime, value, "StartDateTime")
        If changed Then
          RaisePropertyChanged("StartDateTime")
          RaisePropertyChanged("StartDateTime_Formatted")
          RaisePropertyChanged("StartDateTime_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("StartDateTime", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("StartDateTime", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
    End Get
  End Property

  ''' <summary>
  ''' Works like DateBooked_IsChecked. Checking writes today's date at midnight through the
  ''' StartDateTime setter, so any stored time of day is lost. Unchecking clears the value.
  ''' </summary>
  Public Property StartDateTime_IsChecked() As Boolean
    Get
      Return StartDateTime.HasValue
    End Get
    Set(ByVal value As Boolean)
      ' The prior HasValue is captured before the write so that PropertyModified can report the
      ' old checked state.
      Dim OldValue = StartDateTime.HasValue
      If value = False Then
        StartDateTime = Nothing
      Else
        StartDateTime = Date.Now.Date
      End If
      RaisePropertyChanged("StartDateTime_IsChecked")
      RaisePropertyChanged("StartDateTime_Visible")
      PropertyModified("StartDateTime_IsChecked", OldValue)
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' A Nothing StartDateTime hides the field in Use mode under UserDefined visibility.
            ' Other view modes always show it.
            If StartDateTime Is Nothing Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("StartDateTime")
      If TipForField = "" Then Return "Enter StartDateTime"
      Return TipForField
    End Get
  End Property

#End Region

#Region " ToDate "

  Public ReadOnly Property ToDate_Formatted() As String
    Get
      Dim strFormatted As String = ""
      If UserGetFormattedValue("ToDate", strFormatted) Then Return strFormatted
      ' Like FromDate, there is no empty case: an unset ToDate is formatted from the Date default
      ' and shows as 01-Jan-01.
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
    End Get
  End Property

  <VSEditor("tblConsultationEventSession", "ToDate")>
  Public Property ToDate() As Date
    Get
      If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ToDate
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ToDate

        ' ToDate is written on its own. Nothing here compares it with FromDate, so a ToDate
        ' earlier than FromDate is accepted.
        Dim changed As Boolean = ChangePropertyValue(Of Date)(ItemModel.ToDate, value, "ToDate")
        If changed Then
          RaisePropertyChanged("ToDate")
          RaisePropertyChanged("ToDate_Formatted")
          RaisePropertyChanged("ToDate_Visible")
        End If

        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True

        PropertyModified("ToDate", OldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ToDate_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("ToDate", strLabel) Then Return strLabel
      Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
    End Get
  End Property

  Public ReadOnly Property ToDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Use Then
            ' Comparing with Nothing tests for Date's default value, so a default ToDate is hidden
            ' in Use mode under UserDefined visibility.
            If ToDate = Nothing Then
              Return False 'When in Use mode dont display if no value.
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ToDate_ToolTip As String
    Get
      Dim TipForField As String = UserDefinedToolTip("ToDate")
      If TipForField = "" Then Return "Enter ToDate"
      Return TipForField
    End Get
  End Property

#End Region

#Region " Parent ViewModels "

  ''' <summary>
  ''' Delegates to the parent collection. The result is Nothing when the item has no collection, as
  ''' after design-mode construction.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  ''' <summary>
  ''' Same delegation as ParentUpdateableViewModel, for the container view model, with the same
  ''' Nothing result when no collection is set.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region " View Model Support Code "

  ''' <summary>
  ''' Outside design mode, the item stores the collection and the Attach flag; when attached, it
  ''' adds itself to the collection's VmList. The Attach flag also decides whether later field
  ''' writes mark the collection as modified.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ConsultationEvent_SelectAttendeesByTeacherViewModelCollection, ByVal Attach As Boolean)
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach = True Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so it is
    ' already in place for both calls. These three steps run in design mode too.
    ItemTypeDsc = "ConsultationEvent_SelectAttendeesByTeachers"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  ''' <summary>
  ''' Builds a sample item with an empty model for design-time use. In design mode the constructor
  ''' ignores the new collection, so the item is neither attached nor linked to it. Outside design
  ''' mode, it would add itself to that new collection's VmList.
  ''' </summary>
  Public Shared ReadOnly Property ConsultationEvent_SelectAttendeesByTeacherViewModel_DesignMode() As ConsultationEvent_SelectAttendeesByTeacherViewModel
    Get
      Dim ConsultationEvent_SelectAttendeesByTeacherVM As New ConsultationEvent_SelectAttendeesByTeacherViewModel(New ConsultationEvent_SelectAttendeesByTeacherViewModelCollection, True)
      Dim ConsultationEvent_SelectAttendeesByTeacherM As New ConsultationEvent_SelectAttendeesByTeacherModel
      ' The model is assigned through ItemModelBase after construction, so InitialiseViewModel and
      ' DefineMenuToolBar run while no model is present.
      ConsultationEvent_SelectAttendeesByTeacherVM.ItemModelBase = ConsultationEvent_SelectAttendeesByTeacherM
      Return ConsultationEvent_SelectAttendeesByTeacherVM
    End Get
  End Property

#End Region


End Class
