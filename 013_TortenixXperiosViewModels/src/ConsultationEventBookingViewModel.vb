' Wraps one consultation event booking record for data binding. Each stored column is exposed as a
' property, with _Label, _ToolTip and _Visible companions, and the dates also get _Formatted and
' _IsChecked companions. Reads come from the typed ItemModel when one is loaded, otherwise from
' LKConsultationEventBookingViewModel by column name, and return fixed sample values while
' Bootstrapper reports design mode. Writes go only to ItemModel and follow one order: capture the
' old value, apply it through ChangePropertyValue, raise change notifications, flag the model,
' this item and, while attached, the parent collection as modified, then report through
' PropertyModified. Companion properties ask user hooks first and fall back to XperiosLanguage
' strings or built-in rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModel
  Inherits ListModifyItemBaseViewModel


  Private m_ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
  Private m_ConsultationEventSession_ConsultationEventSessionLK As LKConsultationEventSessionViewModel
  Private m_ContactID_ContactLK As LKContactViewModel
  Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel

#Region " Properties "


  ''' <summary>
  ''' Narrows the base ParentListCollection to the booking collection type; the setters below
  ''' dereference it only while Attached is true.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection() As ConsultationEventBookingViewModelCollection
      Get
          ' CType throws InvalidCastException if the base holds a collection of another type,
          ' while a Nothing collection passes through as Nothing.
          Return CType(Me.ParentListCollection, ConsultationEventBookingViewModelCollection)
      End Get
  End Property


  ''' <summary>
  ''' Typed view of ItemModelBase; while it is Nothing, every getter falls back to the lookup view
  ''' model and every setter does nothing.
  ''' </summary>
  Public Shadows Property ItemModel() As ConsultationEventBookingModel
      Get
          ' CType fails with InvalidCastException if ItemModelBase holds a model of another class.
          Return CType(ItemModelBase, ConsultationEventBookingModel)
      End Get
      Set(value As ConsultationEventBookingModel)
          ' Stores into the base slot that the getter casts back, so assigning Nothing returns all
          ' reads to the lookup fallback.
          MyBase.ItemModelBase = value
      End Set
  End Property


  ''' <summary>
  ''' Binds the property to the Comment column of tblConsultationEventBooking with a declared
  ''' 1000-character limit; the setter itself neither checks nor trims length.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "Comment", MaxLength:=1000)>
  Public Property Comment() As String
      Get
          ' Design mode returns visible sample text so a designer can render the field without a
          ' loaded record.
          If Bootstrapper.IsDesignMode Then
              Return "(Comment Value)"
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.Comment
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              ' With no typed model, the value is read from the lookup row by column name, so
              ' renaming the column means changing this string as well.
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of String)("Comment")
          End If
          ' Reached only when neither source exists, so bound controls receive Nothing.
          Return Nothing
      End Get
      Set(value As String)
          ' A Nothing assignment is ignored entirely, so the text cannot be reset to Nothing here;
          ' assigning an empty string is how it is cleared.
          If value IsNot Nothing Then
              If Me.ItemModel IsNot Nothing Then
                  ' Captured before ChangePropertyValue runs so PropertyModified receives the
                  ' value as it was before the change.
                  Dim OldValue As String = Me.ItemModel.Comment
                  ' Only a reported change raises PropertyChanged, but the modified flags below
                  ' are set even when the new value equals the old one.
                  If ChangePropertyValue(Of String)(Me.ItemModel.Comment, value, NameOf(Comment)) Then
                      RaisePropertyChanged("Comment")
                  End If
                  ' Marks the record dirty at three levels: the model, the parent collection while
                  ' attached, and this view model.
                  Me.ItemModel.MarkAsModified()
                  ' A detached item is changed and flagged without marking any list, since
                  ' ParentCollection is only read inside this check.
                  If Me.Attached Then
                      Me.ParentCollection.Modified = True
                  End If
                  Me.Modified = True
                  ' Last step of the setter, run after all flags are set, with the property name
                  ' and the pre-change value.
                  PropertyModified(Of String)("Comment", OldValue)
              End If
          End If
      End Set
  End Property


  Public ReadOnly Property Comment_Label() As String
      Get
          Dim sCustomLabel As String = ""
          ' A label returned by UserGetLabelDsc through sCustomLabel wins; on False the language
          ' table is asked for the key, with the English text as its default.
          If UserGetLabelDsc("Comment", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("Comment", "Comment")
          End If
          Return sCustomLabel
      End Get
  End Property


  Public ReadOnly Property Comment_Visible() As Boolean
      Get
          ' Visibility resolves in order: an explicit Hide or Show from UserCodeCheckVisibility
          ' decides outright, Notspecified falls to the mode rule, and any other result hides the
          ' field.
          Select Case UserCodeCheckVisibility("Comment")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  ' In View mode an empty comment is hidden. VB string equality treats Nothing as
                  ' equal to an empty string, so a Nothing comment is hidden too; in other modes
                  ' the field is always shown.
                  If Me.ViewMode = XperiosFormModes.View Then
                      Dim valCmp As String = ""
                      If Me.Comment = valCmp Then
                          Return False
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


  Public ReadOnly Property Comment_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("Comment")
          ' An empty result from UserDefinedToolTip means no custom text. VB's = also treats a
          ' Nothing result as empty, so both cases fall back to the language string keyed
          ' Comment_ToolTip.
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("Comment_ToolTip", "Enter Comment")
          End If
          Return sCustomToolTip
      End Get
  End Property


  <VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
  Public Property ConsultationEventBooking() As Guid
      Get
          If Bootstrapper.IsDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.ConsultationEventBooking
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              ' The booking identifier comes from the lookup row's ID column, not from a column
              ' named after the property.
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Guid)("ID")
          Else
              ' Nothing converts to the Guid default here, because Guid is a value type and cannot
              ' be null.
              Return Nothing
          End If
      End Get
      Set(value As Guid)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Guid = Me.ItemModel.ConsultationEventBooking
              ' There is no null guard as in the string setters, since a Guid value is always
              ' present.
              If ChangePropertyValue(Of Guid)(Me.ItemModel.ConsultationEventBooking, value, NameOf(ConsultationEventBooking)) Then
                  RaisePropertyChanged("ConsultationEventBooking")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              ' PropertyModified receives the identifier that was stored before
              ' ChangePropertyValue ran.
              PropertyModified(Of Guid)("ConsultationEventBooking", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property ConsultationEventBooking_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("ConsultationEventBooking", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
          End If
          Return sCustomLabel
      End Get
  End Property


  ''' <summary>
  ''' Follows the same resolution order as Comment_Visible.
  ''' </summary>
  Public ReadOnly Property ConsultationEventBooking_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ConsultationEventBooking")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              ' With no user rule the identifier is shown in every mode, because both branches
              ' return True and ViewMode does not change the result.
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property


  ''' <summary>
  ''' Custom tooltip text, when present, replaces the language-table entry keyed
  ''' ConsultationEventBooking_ToolTip.
  ''' </summary>
  Public ReadOnly Property ConsultationEventBooking_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("ConsultationEventBooking")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("ConsultationEventBooking_ToolTip", "Enter Consultation Event Booking")
          End If
          Return sCustomToolTip
      End Get
  End Property


  <VSEditor("tblConsultationEventBooking", "ConsultationEventSession")>
  Public Property ConsultationEventSession() As Guid
      Get
          If Bootstrapper.IsDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.ConsultationEventSession
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Guid)("ConsultationEventSession")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Guid)
          ' Any Guid is stored as given; the setter does not check it against existing sessions.
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Guid = Me.ItemModel.ConsultationEventSession
              If ChangePropertyValue(Of Guid)(Me.ItemModel.ConsultationEventSession, value, NameOf(ConsultationEventSession)) Then
                  RaisePropertyChanged("ConsultationEventSession")
                  ' Also notifies ConsultationEventSession_ConsultationEventSessionLK so a bound
                  ' session lookup re-reads its selection after the key changes.
                  RaisePropertyChanged("ConsultationEventSession_ConsultationEventSessionLK")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Guid)("ConsultationEventSession", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property ConsultationEventSession_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("ConsultationEventSession", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
          End If
          Return sCustomLabel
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
                  If Me.ViewMode = XperiosFormModes.View Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property


  Public ReadOnly Property ConsultationEventSession_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("ConsultationEventSession")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("ConsultationEventSession_ToolTip", "Enter Consultation Event Session")
          End If
          Return sCustomToolTip
      End Get
  End Property


  ''' <summary>
  ''' Contact key, read from the lookup row's ContactID column when no typed model is loaded.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "ContactID")>
  Public Property ContactID() As Guid
      Get
          If Bootstrapper.IsDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.ContactID
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Guid)("ContactID")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Guid)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Guid = Me.ItemModel.ContactID
              If ChangePropertyValue(Of Guid)(Me.ItemModel.ContactID, value, NameOf(ContactID)) Then
                  RaisePropertyChanged("ContactID")
                  ' ContactID_ContactLK is notified together with the key so a bound contact
                  ' lookup refreshes.
                  RaisePropertyChanged("ContactID_ContactLK")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Guid)("ContactID", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property ContactID_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("ContactID", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
          End If
          Return sCustomLabel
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
                  If Me.ViewMode = XperiosFormModes.View Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property


  Public ReadOnly Property ContactID_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("ContactID")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
          End If
          Return sCustomToolTip
      End Get
  End Property


  ''' <summary>
  ''' Uses the user formatter's text when it supplies one. Otherwise it formats day, abbreviated
  ''' month and two-digit year in the current UI culture, so 5 March 2024 gives 05-Mar-24 under an
  ''' English culture, and an unset date gives an empty string.
  ''' </summary>
  Public ReadOnly Property ContactJoined_Formatted() As String
      Get
          Dim sFormatted As String = ""
          If UserGetFormattedValue("ContactJoined", sFormatted) = False Then
              If ContactJoined IsNot Nothing Then
                  sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactJoined)
              End If
          End If
          Return sFormatted
      End Get
  End Property


  ''' <summary>
  ''' Nullable date where Nothing means no join date is recorded; ContactJoined_IsChecked switches
  ''' it between Nothing and today.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "ContactJoined")>
  Public Property ContactJoined() As Date?
      Get
          If Bootstrapper.IsDesignMode Then
              Return CDate("01-Jan-2000")
          ElseIf Me.ItemModel IsNot Nothing Then
              ' A Nothing model value passes through as Nothing, so callers can tell an unset date
              ' from a real one.
              If Me.ItemModel.ContactJoined IsNot Nothing Then
                  Return Me.ItemModel.ContactJoined
              Else
                  Return Nothing
              End If
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              ' Asking for Date? keeps a missing lookup value as Nothing instead of turning it
              ' into a default date.
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Date?)("ContactJoined")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Date?)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Date? = Me.ItemModel.ContactJoined
              If ChangePropertyValue(Of Date?)(Me.ItemModel.ContactJoined, value, NameOf(ContactJoined)) Then
                  RaisePropertyChanged("ContactJoined")
                  RaisePropertyChanged("ContactJoined_Formatted")
                  ' _Visible is notified because the View-mode visibility depends on whether this
                  ' date is set.
                  RaisePropertyChanged("ContactJoined_Visible")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Date?)("ContactJoined", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property ContactJoined_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("ContactJoined", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
          End If
          Return sCustomLabel
      End Get
  End Property


  ''' <summary>
  ''' Checkbox view of the nullable date, where checked means a date is present.
  ''' </summary>
  Public Property ContactJoined_IsChecked() As Boolean
      Get
          If Me.ContactJoined IsNot Nothing Then
              Return True
          Else
              Return False
          End If
      End Get
      Set(value As Boolean)
          ' The old checked state is derived from the date before it changes, for the
          ' PropertyModified call below.
          Dim OldValue As Boolean = (Me.ContactJoined IsNot Nothing)
          If value = True Then
              ' Checking stamps today's date with the time cut to midnight, and checking a box
              ' that is already checked replaces the stored date with today. The assignment runs
              ' through ContactJoined's setter, so it does nothing without an ItemModel, yet the
              ' notifications below still fire.
              Me.ContactJoined = Date.Now.Date
          Else
              Me.ContactJoined = Nothing
          End If
          ' These notifications and PropertyModified run whether or not the date actually changed.
          RaisePropertyChanged("ContactJoined_IsChecked")
          RaisePropertyChanged("ContactJoined_Visible")
          ' Reported under the _IsChecked name with a Boolean old value, separately from the
          ' ContactJoined report made inside the date setter.
          PropertyModified(Of Boolean)("ContactJoined_IsChecked", OldValue)
      End Set
  End Property


  Public ReadOnly Property ContactJoined_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("ContactJoined")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      ' In View mode a missing join date hides the field, while the other modes
                      ' show it so it can be filled in.
                      If Me.ContactJoined Is Nothing Then
                          Return False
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


  Public ReadOnly Property ContactJoined_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("ContactJoined")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("ContactJoined_ToolTip", "Enter Contact Joined")
          End If
          Return sCustomToolTip
      End Get
  End Property


  Public ReadOnly Property DateBooked_Formatted() As String
      Get
          Dim sFormatted As String = ""
          If UserGetFormattedValue("DateBooked", sFormatted) = False Then
              ' DateBooked is not nullable, so it is always formatted. With no source the getter
              ' yields Date's default, which prints as 01-Jan-01 under an English culture.
              sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateBooked)
          End If
          Return sFormatted
      End Get
  End Property


  <VSEditor("tblConsultationEventBooking", "DateBooked")>
  Public Property DateBooked() As Date
      Get
          ' Design mode shows a fixed sample date of 1 January 2000.
          If Bootstrapper.IsDesignMode Then
              Return CDate("01-Jan-2000")
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.DateBooked
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Date)("DateBooked")
          Else
              ' Nothing converts to Date's default value, midnight on 1 January of year 1, rather
              ' than to a null.
              Return Nothing
          End If
      End Get
      Set(value As Date)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Date = Me.ItemModel.DateBooked
              ' DateBooked_Formatted is notified alongside the value because its text is derived
              ' from it.
              If ChangePropertyValue(Of Date)(Me.ItemModel.DateBooked, value, NameOf(DateBooked)) Then
                  RaisePropertyChanged("DateBooked")
                  RaisePropertyChanged("DateBooked_Formatted")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Date)("DateBooked", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property DateBooked_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("DateBooked", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
          End If
          Return sCustomLabel
      End Get
  End Property


  Public ReadOnly Property DateBooked_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("DateBooked")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      ' valCmp holds Date's default value. In View mode, a booking date that was
                      ' never set, or one read with no source, hides the field.
                      Dim valCmp As Date = Nothing
                      If Me.DateBooked = valCmp Then
                          Return False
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


  Public ReadOnly Property DateBooked_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("DateBooked")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("DateBooked_ToolTip", "Enter Date Booked")
          End If
          Return sCustomToolTip
      End Get
  End Property


  ''' <summary>
  ''' Declared with a 4000-character limit. As with Comment, the setter does not enforce the limit
  ''' and ignores Nothing.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "Notes", MaxLength:=4000)>
  Public Property Notes() As String
      Get
          If Bootstrapper.IsDesignMode Then
              Return "(Notes Value)"
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.Notes
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of String)("Notes")
          End If
          Return Nothing
      End Get
      Set(value As String)
          ' Guarding against Nothing means notes can be emptied only by assigning an empty string.
          If value IsNot Nothing Then
              If Me.ItemModel IsNot Nothing Then
                  Dim OldValue As String = Me.ItemModel.Notes
                  If ChangePropertyValue(Of String)(Me.ItemModel.Notes, value, NameOf(Notes)) Then
                      RaisePropertyChanged("Notes")
                  End If
                  Me.ItemModel.MarkAsModified()
                  If Me.Attached Then
                      Me.ParentCollection.Modified = True
                  End If
                  Me.Modified = True
                  PropertyModified(Of String)("Notes", OldValue)
              End If
          End If
      End Set
  End Property


  Public ReadOnly Property Notes_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("Notes", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
          End If
          Return sCustomLabel
      End Get
  End Property


  Public ReadOnly Property Notes_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("Notes")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      Dim valCmp As String = ""
                      ' Same rule as Comment, so empty or Nothing notes are hidden in View mode.
                      If Me.Notes = valCmp Then
                          Return False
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


  Public ReadOnly Property Notes_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("Notes")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
          End If
          Return sCustomToolTip
      End Get
  End Property


  ''' <summary>
  ''' Same formatting and override rules as ContactJoined_Formatted, applied to the notification
  ''' date.
  ''' </summary>
  Public ReadOnly Property NotificationSent_Formatted() As String
      Get
          Dim sFormatted As String = ""
          If UserGetFormattedValue("NotificationSent", sFormatted) = False Then
              ' A Nothing date yields an empty string rather than a formatted default.
              If NotificationSent IsNot Nothing Then
                  sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationSent)
              End If
          End If
          Return sFormatted
      End Get
  End Property


  ''' <summary>
  ''' Nullable date of the notification. The lookup fallback asks for Date?, so a missing value
  ''' stays Nothing.
  ''' </summary>
  <VSEditor("tblConsultationEventBooking", "NotificationSent")>
  Public Property NotificationSent() As Date?
      Get
          If Bootstrapper.IsDesignMode Then
              Return CDate("01-Jan-2000")
          ElseIf Me.ItemModel IsNot Nothing Then
              If Me.ItemModel.NotificationSent IsNot Nothing Then
                  Return Me.ItemModel.NotificationSent
              Else
                  Return Nothing
              End If
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Date?)("NotificationSent")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Date?)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Date? = Me.ItemModel.NotificationSent
              ' The Formatted and Visible companions are notified with the value because both are
              ' computed from it.
              If ChangePropertyValue(Of Date?)(Me.ItemModel.NotificationSent, value, NameOf(NotificationSent)) Then
                  RaisePropertyChanged("NotificationSent")
                  RaisePropertyChanged("NotificationSent_Formatted")
                  RaisePropertyChanged("NotificationSent_Visible")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Date?)("NotificationSent", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property NotificationSent_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("NotificationSent", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
          End If
          Return sCustomLabel
      End Get
  End Property


  Public Property NotificationSent_IsChecked() As Boolean
      Get
          If Me.NotificationSent IsNot Nothing Then
              Return True
          Else
              Return False
          End If
      End Get
      Set(value As Boolean)
          ' Derives the previous checkbox state from whether a notification date existed.
          Dim OldValue As Boolean = (Me.NotificationSent IsNot Nothing)
          If value = True Then
              ' Checking records today's date as the notification date, and unchecking clears it
              ' through NotificationSent's setter.
              Me.NotificationSent = Date.Now.Date
          Else
              Me.NotificationSent = Nothing
          End If
          RaisePropertyChanged("NotificationSent_IsChecked")
          RaisePropertyChanged("NotificationSent_Visible")
          PropertyModified(Of Boolean)("NotificationSent_IsChecked", OldValue)
      End Set
  End Property


  ''' <summary>
  ''' Mirrors ContactJoined_Visible, so View mode hides an unset notification date unless a user
  ''' rule says Show.
  ''' </summary>
  Public ReadOnly Property NotificationSent_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("NotificationSent")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      If Me.NotificationSent Is Nothing Then
                          Return False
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


  Public ReadOnly Property NotificationSent_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("NotificationSent")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("NotificationSent_ToolTip", "Enter Notification Sent")
          End If
          Return sCustomToolTip
      End Get
  End Property


  <VSEditor("tblConsultationEventBooking", "Rating")>
  Public Property Rating() As Byte
      Get
          If Bootstrapper.IsDesignMode Then
              ' Design-mode sample rating is 1.
              Return CType(1, Byte)
          ElseIf Me.ItemModel IsNot Nothing Then
              Return Me.ItemModel.Rating
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Byte)("Rating")
          Else
              ' Nothing converts to a Byte value of 0, so an absent record reads as rating 0.
              Return Nothing
          End If
      End Get
      Set(value As Byte)
          ' Any Byte from 0 to 255 is stored as given; no range is applied here.
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Byte = Me.ItemModel.Rating
              If ChangePropertyValue(Of Byte)(Me.ItemModel.Rating, value, NameOf(Rating)) Then
                  RaisePropertyChanged("Rating")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Byte)("Rating", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property Rating_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("Rating", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("Rating", "Rating")
          End If
          Return sCustomLabel
      End Get
  End Property


  ''' <summary>
  ''' The rating is shown in every mode unless a user rule hides it, including a rating of 0 in View
  ''' mode.
  ''' </summary>
  Public ReadOnly Property Rating_Visible() As Boolean
      Get
          Select Case UserCodeCheckVisibility("Rating")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property


  Public ReadOnly Property Rating_ToolTip() As String
      Get
          Dim sCustomToolTip As String = UserDefinedToolTip("Rating")
          If sCustomToolTip = "" Then
              sCustomToolTip = XperiosLanguage.GetLanguageString("Rating_ToolTip", "Enter Rating")
          End If
          Return sCustomToolTip
      End Get
  End Property


  Public ReadOnly Property ReminderSent_Formatted() As String
      Get
          Dim sFormatted As String = ""
          If UserGetFormattedValue("ReminderSent", sFormatted) = False Then
              ' Reminder text stays empty until a reminder date exists, although
              ' UserGetFormattedValue can still supply text for that case.
              If ReminderSent IsNot Nothing Then
                  sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReminderSent)
              End If
          End If
          Return sFormatted
      End Get
  End Property


  <VSEditor("tblConsultationEventBooking", "ReminderSent")>
  Public Property ReminderSent() As Date?
      Get
          If Bootstrapper.IsDesignMode Then
              Return CDate("01-Jan-2000")
          ElseIf Me.ItemModel IsNot Nothing Then
              If Me.ItemModel.ReminderSent IsNot Nothing Then
                  Return Me.ItemModel.ReminderSent
              Else
                  Return Nothing
              End If
          ElseIf Me.LKConsultationEventBookingViewModel IsNot Nothing Then
              Return Me.LKConsultationEventBookingViewModel.GetValue(Of Date?)("ReminderSent")
          Else
              Return Nothing
          End If
      End Get
      Set(value As Date?)
          If Me.ItemModel IsNot Nothing Then
              Dim OldValue As Date? = Me.ItemModel.ReminderSent
              ' On a change, three names are raised: the value, its formatted text and its
              ' visibility.
              If ChangePropertyValue(Of Date?)(Me.ItemModel.ReminderSent, value, NameOf(ReminderSent)) Then
                  RaisePropertyChanged("ReminderSent")
                  RaisePropertyChanged("ReminderSent_Formatted")
                  RaisePropertyChanged("ReminderSent_Visible")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              Me.Modified = True
              PropertyModified(Of Date?)("ReminderSent", OldValue)
          End If
      End Set
  End Property


  Public ReadOnly Property ReminderSent_Label() As String
      Get
          Dim sCustomLabel As String = ""
          If UserGetLabelDsc("ReminderSent", sCustomLabel) = False Then
              sCustomLabel = XperiosLanguage.GetLanguageString("ReminderSent", "Reminder Sent")
          End If
          Return sCustomLabel
      End Get
  End Property


  Public Property ReminderSent_IsChecked() As Boolean
      Get
          If Me.ReminderSent IsNot Nothing Then
              Return True
          Else
              Return False
          End If
      End Get
      Set(value As Boolean)
          Dim OldValue As Boolean = (Me.ReminderSent IsNot Nothing)
          If value = True Then
              ' Today's date at midnight becomes the reminder date, and the old checked state was
              ' captured first for PropertyModified.
              Me.ReminderSent = Date.Now.Date
          Else
              Me.ReminderSent = Nothing
          End If
          RaisePropertyChanged("ReminderSent_IsChecked")
          RaisePropertyChanged("ReminderSent_Visible")
          ' Reported with the Boolean old state, separately from the date-level report made by the
          ' ReminderSent setter.
          PropertyModified(Of Boolean)("ReminderSent_IsChecked", OldValue)
      End Set
  End Property


  Public ReadOnly Property ReminderSent_Visible() As Boolean
      Get
          ' A Hide or Show result from the user rule overrides the mode rule below, and unknown
          ' results hide the field.
          Select Case UserCodeCheckVisibility("ReminderSent")
              Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If Me.ViewMode = XperiosFormModes.View Then
                      ' In View mode the field disappears when no reminder has been recorded,
                      ' while the other modes keep it visible for entry.
                      If Me.ReminderSent Is Nothing Then
                          Return False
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
#End Region ' Properties


End Class
