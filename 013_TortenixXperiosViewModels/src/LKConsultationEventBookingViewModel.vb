' Wraps one consultation event booking model for data-bound templates, exposing each booking field
' with a localized label, a visibility flag and, for dates, a formatted string. The model is
' stored in the base class's LKBaseModel slot and read back through a cast in the typed property.
' Every value getter returns fixed sample data in design mode or while no model is set, so
' templates render before loading finishes. Labels and formatted strings first ask the user-level
' hooks and fall back to the language table or a default date format only when a hook declines.
' EnsureItemLoadedAsync fetches the model through the proxy only when none is set, so callers
' await it before real values appear.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKConsultationEventBookingViewModel
    Inherits LKBaseViewModel
    Implements ILKConsultationEventBookingViewModel

#Region "Constructor"

    ''' <summary>
    ''' No model is attached here; until EnsureItemLoadedAsync or the model setter runs, every value
    ''' getter returns its placeholder.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub
#End Region

  ''' <summary>
  ''' Typed view of the base model slot. The getter uses CType, so if LKBaseModel holds a model of
  ''' another type the cast throws rather than returning Nothing. The setter writes the base slot
  ''' and raises a change notification only under this property's name; the per-field getters below
  ''' raise none of their own in this class.
  ''' </summary>
  Public Property LKConsultationEventBookingModel() As LKConsultationEventBookingModel Implements ILKConsultationEventBookingViewModel.LKConsultationEventBookingModel
      Get
          Return CType(LKBaseModel, LKConsultationEventBookingModel)
      End Get
      Set(value As LKConsultationEventBookingModel)
          LKBaseModel=value
          RaisePropertyChanged("LKConsultationEventBookingModel")
      End Set
  End Property


#Region "Public Properties (bound in template)"

  ''' <summary>
  ''' Returns a fixed placeholder Guid whenever the designer is active or no model is loaded, so
  ''' bindings never see a null model.
  ''' </summary>
  Public Overrides ReadOnly Property ID() As System.Guid
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              Return LKConsultationEventBookingModel.ID
          End If
      End Get
  End Property


  ''' <summary>
  ''' Label pattern repeated for every field: UserGetLabelDsc gets first say, and when it returns
  ''' True whatever it left in UserString is shown. Otherwise the language table is asked for the
  ''' key, with the English text as the default.
  ''' </summary>
  Public ReadOnly Property ConsultationEventBooking_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("ConsultationEventBooking", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Visibility pattern repeated for every field: Hide gives False, Show gives True, Notspecified
  ''' gives True here, and any other enum value gives False. Fields that can be empty add an
  ''' emptiness test under Notspecified instead of returning True outright.
  ''' </summary>
  Public ReadOnly Property ConsultationEventBooking_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ConsultationEventBooking")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Same guard as ID: design mode or a missing model yields the placeholder Guid instead of the
  ''' model's session key.
  ''' </summary>
  Public ReadOnly Property ConsultationEventSession() As System.Guid Implements ILKConsultationEventBookingViewModel.ConsultationEventSession
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              Return LKConsultationEventBookingModel.ConsultationEventSession
          End If
      End Get
  End Property


  Public ReadOnly Property ConsultationEventSession_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("ConsultationEventSession", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
          End If
          Return UserString
      End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ConsultationEventSession")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Placeholder Guid in design mode or without a model, otherwise the model's contact key.
  ''' </summary>
  Public ReadOnly Property ContactID() As System.Guid Implements ILKConsultationEventBookingViewModel.ContactID
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              Return LKConsultationEventBookingModel.ContactID
          End If
      End Get
  End Property


  Public ReadOnly Property ContactID_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("ContactID", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
          End If
          Return UserString
      End Get
  End Property

  Public ReadOnly Property ContactID_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ContactID")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Placeholder Guid in design mode or without a model, otherwise the model's applicant key.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant() As System.Guid Implements ILKConsultationEventBookingViewModel.TuitionApplicant
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              Return LKConsultationEventBookingModel.TuitionApplicant
          End If
      End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("TuitionApplicant", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
          End If
          Return UserString
      End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("TuitionApplicant")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' The design-time sample is 1 rather than 0, so SessionNo_Visible stays True in the designer
  ''' under Notspecified.
  ''' </summary>
  Public ReadOnly Property SessionNo() As Int32 Implements ILKConsultationEventBookingViewModel.SessionNo
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return 1
          Else
              Return LKConsultationEventBookingModel.SessionNo
          End If
      End Get
  End Property


  Public ReadOnly Property SessionNo_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("SessionNo", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Unlike most fields, a session number of 0 counts as empty. Under Notspecified a loaded booking
  ''' with SessionNo 0 is hidden, while Show still forces it into view.
  ''' </summary>
  Public ReadOnly Property SessionNo_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("SessionNo")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If SessionNo = 0 Then
                      Return False
                  End If
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' The design-time sample is built by CDate, which parses the text under the current culture; the
  ''' loaded value is passed straight through from the model.
  ''' </summary>
  Public ReadOnly Property DateBooked() As System.DateTime Implements ILKConsultationEventBookingViewModel.DateBooked
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return CDate("01-Jan-2000")
          Else
              Return LKConsultationEventBookingModel.DateBooked
          End If
      End Get
  End Property


  ''' <summary>
  ''' UserGetFormattedValue can supply its own text. Otherwise the date is formatted with the
  ''' current UI culture as two-digit day, abbreviated month name and two-digit year, so the month
  ''' abbreviation follows the user's language.
  ''' </summary>
  Public ReadOnly Property DateBooked_Formatted() As String
      Get
          Dim UserString As String = ""
          If Not UserGetFormattedValue("DateBooked", UserString) Then
              UserString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
          End If
          Return UserString
      End Get
  End Property
  Public ReadOnly Property DateBooked_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("DateBooked", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' DateBooked is not nullable, so an unset date arrives as the default DateTime, and comparing
  ''' with Nothing tests for that default. Under Notspecified such a booking hides the field; the
  ''' design-time sample is not the default, so the designer shows it.
  ''' </summary>
  Public ReadOnly Property DateBooked_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("DateBooked")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If DateBooked = Nothing Then
                      Return False
                  End If
                  Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Design mode or a missing model shows a bracketed sample string; otherwise the model's text is
  ''' returned as is, possibly Nothing.
  ''' </summary>
  Public ReadOnly Property Notes() As String Implements ILKConsultationEventBookingViewModel.Notes
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return "(Notes Value)"
          Else
              Return LKConsultationEventBookingModel.Notes
          End If
      End Get
  End Property


  Public ReadOnly Property Notes_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("Notes", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("Notes", "Notes")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Under Notspecified the field is hidden when Notes equals "". VB string equality treats Nothing
  ''' as equal to "", so both null and empty notes hide it.
  ''' </summary>
  Public ReadOnly Property Notes_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("Notes")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Notes = "" Then
                      Return False
                  End If
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Nullable date: design mode or no model returns the sample date wrapped as a value. A loaded
  ''' model with no ContactJoined falls through to Return Nothing, which gives an empty Nullable
  ''' rather than a default date.
  ''' </summary>
  Public ReadOnly Property ContactJoined() As System.Nullable(Of System.DateTime) Implements ILKConsultationEventBookingViewModel.ContactJoined
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return CDate("01-Jan-2000")
          Else
              If LKConsultationEventBookingModel IsNot Nothing AndAlso LKConsultationEventBookingModel.ContactJoined.HasValue Then
                  Return LKConsultationEventBookingModel.ContactJoined
              End If
          End If
          Return Nothing
      End Get
  End Property


  ''' <summary>
  ''' Starts from "" and only formats when a value is present, so a booking with no join date shows
  ''' a blank instead of a default date. The Nullable is boxed as its DateTime when it has a value,
  ''' so the dd-MMM-yy format applies normally.
  ''' </summary>
  Public ReadOnly Property ContactJoined_Formatted() As String
      Get
          Dim UserString As String = ""
          If Not UserGetFormattedValue("ContactJoined", UserString) Then
              If ContactJoined.HasValue Then
                  UserString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactJoined)
              End If
          End If
          Return UserString
      End Get
  End Property
  Public ReadOnly Property ContactJoined_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("ContactJoined", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Hidden under Notspecified when ContactJoined has no value; Show displays the field even though
  ''' ContactJoined_Formatted would then be blank.
  ''' </summary>
  Public ReadOnly Property ContactJoined_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ContactJoined")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Not ContactJoined.HasValue Then
                      Return False
                  End If
                  Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Design mode and a missing model both give False, the same as a loaded booking where the flag
  ''' is unset.
  ''' </summary>
  Public ReadOnly Property TeacherPresentAtStart() As Boolean Implements ILKConsultationEventBookingViewModel.TeacherPresentAtStart
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return False
          Else
              Return LKConsultationEventBookingModel.TeacherPresentAtStart
          End If
      End Get
  End Property


  Public ReadOnly Property TeacherPresentAtStart_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("TeacherPresentAtStart", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("TeacherPresentAtStart", "Teacher Present At Start")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' No emptiness test: a False flag is still shown under Notspecified, since False is a meaningful
  ''' answer for a Boolean.
  ''' </summary>
  Public ReadOnly Property TeacherPresentAtStart_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("TeacherPresentAtStart")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Sample rating is 1; the loaded value is the model's Byte, so it stays within 0 to 255.
  ''' </summary>
  Public ReadOnly Property Rating() As System.Byte Implements ILKConsultationEventBookingViewModel.Rating
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return 1
          Else
              Return LKConsultationEventBookingModel.Rating
          End If
      End Get
  End Property


  Public ReadOnly Property Rating_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("Rating", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("Rating", "Rating")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Unlike SessionNo, a rating of 0 is not treated as empty, so under Notspecified the rating is
  ''' always shown.
  ''' </summary>
  Public ReadOnly Property Rating_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("Rating")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Design mode or a missing model shows a bracketed sample string; otherwise the model's comment
  ''' is returned unchanged, possibly Nothing.
  ''' </summary>
  Public ReadOnly Property Comment() As String Implements ILKConsultationEventBookingViewModel.Comment
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return "(Comment Value)"
          Else
              Return LKConsultationEventBookingModel.Comment
          End If
      End Get
  End Property


  Public ReadOnly Property Comment_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("Comment", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("Comment", "Comment")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Same rule as Notes: under Notspecified a Nothing or empty comment hides the field, because VB
  ''' compares Nothing as equal to "".
  ''' </summary>
  Public ReadOnly Property Comment_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("Comment")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Comment = "" Then
                      Return False
                  End If
                  Return True
              Case Else

                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Follows ContactJoined: sample date in design mode or without a model, the model's value when
  ''' it has one, and an empty Nullable otherwise.
  ''' </summary>
  Public ReadOnly Property NotificationSent() As System.Nullable(Of System.DateTime) Implements ILKConsultationEventBookingViewModel.NotificationSent
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return CDate("01-Jan-2000")
          Else
              If LKConsultationEventBookingModel IsNot Nothing AndAlso LKConsultationEventBookingModel.NotificationSent.HasValue Then
                  Return LKConsultationEventBookingModel.NotificationSent
              End If
          End If
          Return Nothing
      End Get
  End Property


  ''' <summary>
  ''' Blank when no notification time is recorded; otherwise the same culture-aware dd-MMM-yy format
  ''' as the other dates, unless the user hook supplies text first.
  ''' </summary>
  Public ReadOnly Property NotificationSent_Formatted() As String
      Get
          Dim UserString As String = ""
          If Not UserGetFormattedValue("NotificationSent", UserString) Then
              If NotificationSent.HasValue Then
                  UserString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationSent)
              End If
          End If
          Return UserString
      End Get
  End Property
  Public ReadOnly Property NotificationSent_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("NotificationSent", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Hidden under Notspecified until a notification time exists, so the field only appears once a
  ''' value is recorded.
  ''' </summary>
  Public ReadOnly Property NotificationSent_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("NotificationSent")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Not NotificationSent.HasValue Then
                      Return False
                  End If
                  Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property

  ''' <summary>
  ''' Same three-way result as NotificationSent: design-time sample, the model's value, or an empty
  ''' Nullable when the loaded booking has none.
  ''' </summary>
  Public ReadOnly Property ReminderSent() As System.Nullable(Of System.DateTime) Implements ILKConsultationEventBookingViewModel.ReminderSent
      Get
          If Bootstrapper.IsDesignMode OrElse LKConsultationEventBookingModel Is Nothing Then
              Return CDate("01-Jan-2000")
          Else
              If LKConsultationEventBookingModel IsNot Nothing AndAlso LKConsultationEventBookingModel.ReminderSent.HasValue Then
                  Return LKConsultationEventBookingModel.ReminderSent
              End If
          End If
          Return Nothing
      End Get
  End Property


  ''' <summary>
  ''' Returns "" when ReminderSent is empty, so bindings never receive a formatted default date.
  ''' </summary>
  Public ReadOnly Property ReminderSent_Formatted() As String
      Get
          Dim UserString As String = ""
          If Not UserGetFormattedValue("ReminderSent", UserString) Then
              If ReminderSent.HasValue Then
                  UserString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReminderSent)
              End If
          End If
          Return UserString
      End Get
  End Property
  Public ReadOnly Property ReminderSent_Label() As String
      Get
          Dim UserString As String = ""
          If Not UserGetLabelDsc("ReminderSent", UserString) Then
              UserString = XperiosLanguage.GetLanguageString("ReminderSent", "Reminder Sent")
          End If
          Return UserString
      End Get
  End Property

  ''' <summary>
  ''' Hidden under Notspecified while no reminder time is recorded; Show overrides this and displays
  ''' a blank formatted value.
  ''' </summary>
  Public ReadOnly Property ReminderSent_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ReminderSent")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Not ReminderSent.HasValue Then
                      Return False
                  End If
                  Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property

#End Region


#Region "Shortname"
  ''' <summary>
  ''' The display name is delegated entirely to GetDisplayName, so it changes only if that method's
  ''' logic changes.
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Return GetDisplayName()
    End Get

  End Property
#End Region

#Region "Entry Point (called from various views)"


  ''' <summary>
  ''' Loads the booking only when no model is attached; if one is already present the ID argument is
  ''' ignored, even when it names a different booking. On a failed lookup the proxy's reply is
  ''' converted and returned and the model stays Nothing, so a later call tries again. On success
  ''' the model is assigned through the property setter, so the change notification fires, and a new
  ''' ServerReplyContext is returned. The same fresh context is returned when nothing needed
  ''' loading, so callers get the same result for a first load and an already-loaded model.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    If LKConsultationEventBookingModel Is Nothing Then
      Dim reply = Await (New ConsultationEventBookingProxy).ConsultationEventBookingLookupItemAsync(ID)
      If Not reply.Success Then
        Return reply.ToServerReplyContext
      End If
      Me.LKConsultationEventBookingModel = reply.Model
    End If
    Return New ServerReplyContext
  End Function

#End Region


End Class
