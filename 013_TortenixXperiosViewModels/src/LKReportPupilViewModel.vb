' Wraps one report-pupil lookup model, kept in the base class's LKBaseModel storage, and exposes
' each of its fields to the UI as several read-only properties: the raw value, a caption, a
' visibility flag and, for coded fields, display text. Every raw-value getter first checks
' Bootstrapper.IsDesignMode and a missing model, and returns fixed sample values in that case, so
' designers and unloaded views still render. Captions and visibility go first to per-user hooks on
' the base class keyed by the field name, then fall back to the language table or built-in rules.
' EnsureItemLoadedAsync is the entry point that fills the model through ReportPupilProxy on first
' use.
Imports System.Threading

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Derived properties hold no state of their own; each is recomputed on every read from
''' LKReportPupilModel, so replacing the model changes all of them at once.
''' </summary>
Public Class LKReportPupilViewModel
  Inherits LKBaseViewModel
  Implements ILKReportPupilViewModel

  ''' <summary>
  ''' The typed model is stored in LKBaseModel on the base class rather than in a field here, so the
  ''' base class and this view model always see the same instance.
  ''' </summary>
  Public Property LKReportPupilModel As LKReportPupilModel Implements ILKReportPupilViewModel.LKReportPupilModel
    Get
      Return Me.LKBaseModel
    End Get
    Set(value As LKReportPupilModel)
      Me.LKBaseModel = value
      ' Raised after the assignment so a listener that reads the property back gets the new model.
      ' Only this one property name is raised; the derived caption, value and visibility
      ' properties are not named here.
      RaisePropertyChanged("LKReportPupilModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode is tested before the model, so the designer gets the all-zero Guid even when a
      ' model happens to be set.
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKReportPupilModel.ID
      End If
    End Get
  End Property

  'ReportPupil
  Public ReadOnly Property ReportPupil_Label As String
    Get
      ' Starts empty, so if the user hook returns True without changing it, an empty caption is
      ' returned as is.
      Dim language_string As String = ""

      ' A per-user caption for the key "ReportPupil" wins; only when the hook returns False does
      ' the shared language table supply the string, with its second argument as the default text.
      If UserGetLabelDsc("ReportPupil", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportPupil_Visible() As Boolean
    Get
      ' Hide forces False and Show forces True. Notspecified falls back to the field's own rule,
      ' which here is always visible. Any other value returned by the hook also hides the field.
      Select Case UserCodeCheckVisibility("ReportPupil")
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

  'ReportPeriod
  Public ReadOnly Property ReportPeriod() As Guid Implements ILKReportPupilViewModel.ReportPeriod
    Get
      ' Same design-mode and missing-model guard as ID, so a view with no model shows the all-zero
      ' Guid rather than throwing on a null model.
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKReportPupilModel.ReportPeriod
      End If
    End Get
  End Property
  Public ReadOnly Property ReportPeriod_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportPeriod", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportPeriod_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportPeriod")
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

  'SourceType
  Public ReadOnly Property SourceType() As Integer Implements ILKReportPupilViewModel.SourceType
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' With no model or in the designer the source type reads 1, so SourceType_Formatted shows
        ' "Tuition Applicant" and SourceType_Visible stays True under Notspecified.
        Return 1
      Else
        Return Me.LKReportPupilModel.SourceType
      End If
    End Get
  End Property
  Public ReadOnly Property SourceType_Formatted() As String
    Get
      Dim formatted_value As String = ""

      ' A per-user formatted value takes priority; the built-in code-to-text mapping below runs
      ' only when the hook returns False.
      If UserGetFormattedValue("SourceType", formatted_value) = False Then
        ' Maps the numeric code to fixed English text. For example, 12 gives "Event Delegate" and
        ' 2 gives "Group Member". Codes outside 1, 2, 11, 12 and 13, including 0, give an empty
        ' string.
        Select Case Me.SourceType
          Case 1
            formatted_value = "Tuition Applicant"
          Case 11
            formatted_value = "Audition Applicant"
          Case 12
            formatted_value = "Event Delegate"
          Case 13
            formatted_value = "Study Member"
          Case 2
            formatted_value = "Group Member"
          Case Else
            formatted_value = ""
        End Select
      End If

      Return formatted_value
    End Get
  End Property
  Public ReadOnly Property SourceType_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("SourceType", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property SourceType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no explicit user setting, a source type of 0 hides the field. Any other code,
          ' including ones that SourceType_Formatted cannot name, keeps it visible.
          If Me.SourceType = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_TuitionApplicant_Visible() As Boolean
    Get
      ' These per-option flags use compound keys such as "SourceType_TuitionApplicant" and never
      ' look at the current SourceType, so under Notspecified every option is shown.
      Select Case UserCodeCheckVisibility("SourceType_TuitionApplicant")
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
  Public ReadOnly Property SourceType_AuditionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_AuditionApplicant")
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
  Public ReadOnly Property SourceType_EventDelegate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_EventDelegate")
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
  Public ReadOnly Property SourceType_StudyMember_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_StudyMember")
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
  Public ReadOnly Property SourceType_GroupMember_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_GroupMember")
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

  'SourceID
  Public ReadOnly Property SourceID() As Guid Implements ILKReportPupilViewModel.SourceID
    Get
      ' Returns the model's SourceID without checking it against SourceType; any matching between
      ' the two is left to the model.
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKReportPupilModel.SourceID
      End If
    End Get
  End Property
  Public ReadOnly Property SourceID_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("SourceID", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property SourceID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceID")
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

  'ReportTeacherComment
  Public ReadOnly Property ReportTeacherComment() As String Implements ILKReportPupilViewModel.ReportTeacherComment
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' Designer text in brackets, so a bound text box shows something in design mode or while
        ' no model is loaded.
        Return "(ReportTeacherComment Value)"
      Else
        Return Me.LKReportPupilModel.ReportTeacherComment
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherComment_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportTeacherComment", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportTeacherComment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportTeacherComment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In Visual Basic a Nothing string compares equal to "", so a null comment and an empty
          ' comment are both hidden when no user setting exists.
          If Me.ReportTeacherComment = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ReportManagerAnnotation
  Public ReadOnly Property ReportManagerAnnotation() As String Implements ILKReportPupilViewModel.ReportManagerAnnotation
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        Return "(ReportManagerAnnotation Value)"
      Else
        Return Me.LKReportPupilModel.ReportManagerAnnotation
      End If
    End Get
  End Property
  Public ReadOnly Property ReportManagerAnnotation_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportManagerAnnotation", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportManagerAnnotation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportManagerAnnotation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as the teacher comment: Nothing or "" hides the annotation under
          ' Notspecified, and any text shows it.
          If Me.ReportManagerAnnotation = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ReportManagerComment
  Public ReadOnly Property ReportManagerComment() As String Implements ILKReportPupilViewModel.ReportManagerComment
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        Return "(ReportManagerComment Value)"
      Else
        Return Me.LKReportPupilModel.ReportManagerComment
      End If
    End Get
  End Property
  Public ReadOnly Property ReportManagerComment_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportManagerComment", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportManagerComment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportManagerComment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A null or empty manager comment is hidden unless the user hook says Show.
          If Me.ReportManagerComment = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ReportAuthorisedBy
  Public ReadOnly Property ReportAuthorisedBy() As Guid? Implements ILKReportPupilViewModel.ReportAuthorisedBy
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' The design-mode value is a Guid with HasValue True, so ReportAuthorisedBy_Visible shows
        ' the field in the designer even under Notspecified.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.ReportAuthorisedBy.HasValue Then
            ' Passes the model's nullable value through when it has one; otherwise Nothing is
            ' returned below, which the visibility rule treats as absent.
            Return Me.LKReportPupilModel.ReportAuthorisedBy
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportAuthorisedBy", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportAuthorisedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified, visibility follows whether an authoriser is recorded: Nothing
          ' hides the field.
          If Me.ReportAuthorisedBy.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ReportStatus
  Public ReadOnly Property ReportStatus() As String Implements ILKReportPupilViewModel.ReportStatus
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' The design-mode code "A" makes ReportStatus_Formatted read "Authorised" in the designer.
        Return "A"
      Else
        Return Me.LKReportPupilModel.ReportStatus
      End If
    End Get
  End Property
  Public ReadOnly Property ReportStatus_Formatted() As String
    Get
      Dim formatted_value As String = ""

      If UserGetFormattedValue("ReportStatus", formatted_value) = False Then
        ' Nothing is handled before the Select Case, so a missing status gives an empty string.
        If Me.ReportStatus Is Nothing Then
          formatted_value = ""
        Else
          ' Single-letter status codes map to fixed text, for example "M" gives "With Manager" and
          ' "T" gives "With Teacher". Any other code gives an empty string.
          Select Case Me.ReportStatus
            Case "A"
              formatted_value = "Authorised"
            Case "C"
              formatted_value = "Complete"
            Case "M"
              formatted_value = "With Manager"
            Case "T"
              formatted_value = "With Teacher"
            Case Else
              formatted_value = ""
          End Select
        End If
      End If

      Return formatted_value
    End Get
  End Property
  Public ReadOnly Property ReportStatus_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportStatus", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportStatus_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A null status equals "" in Visual Basic, so both a missing and an empty status hide
          ' the field under Notspecified.
          If Me.ReportStatus = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ReportStatus_Authorised_Visible() As Boolean
    Get
      ' Per-status option flags follow the same compound-key pattern as the source-type options
      ' and do not depend on the current ReportStatus value.
      Select Case UserCodeCheckVisibility("ReportStatus_Authorised")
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
  Public ReadOnly Property ReportStatus_Complete_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportStatus_Complete")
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
  Public ReadOnly Property ReportStatus_WithManager_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportStatus_WithManager")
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
  Public ReadOnly Property ReportStatus_WithTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportStatus_WithTeacher")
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

  'ReportTeacherID
  Public ReadOnly Property ReportTeacherID() As Guid Implements ILKReportPupilViewModel.ReportTeacherID
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' ReportTeacherID is not nullable, so with a loaded model it is returned directly; only
        ' the design-mode or no-model path gives the all-zero Guid.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKReportPupilModel.ReportTeacherID
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("ReportTeacherID", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportTeacherID")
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

  'NotificationSent
  Public ReadOnly Property NotificationSent() As DateTime? Implements ILKReportPupilViewModel.NotificationSent
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' A fixed sample date, so in design mode NotificationSent_Formatted has text and
        ' NotificationSent_Visible is True under Notspecified.
        Return CDate("01-Jan-2000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.NotificationSent.HasValue Then
            ' Returns the model's value only when it is set; otherwise the getter falls through to
            ' Nothing.
            Return Me.LKReportPupilModel.NotificationSent
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property NotificationSent_Formatted() As String
    Get
      Dim formatted_value As String = ""

      If UserGetFormattedValue("NotificationSent", formatted_value) = False Then
        ' With no user override and no date, the result stays an empty string.
        If Me.NotificationSent.HasValue Then
          ' Formats with the current thread's UI culture: a two-digit day, the culture's
          ' abbreviated month name and a two-digit year, joined by hyphens. Month names therefore
          ' change with the UI language.
          formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NotificationSent)
        End If
      End If

      Return formatted_value
    End Get
  End Property
  Public ReadOnly Property NotificationSent_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("NotificationSent", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property NotificationSent_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("NotificationSent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Shown under Notspecified only once a notification date exists.
          If Me.NotificationSent.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'TuitionApplicant
  Public ReadOnly Property TuitionApplicant() As Guid? Implements ILKReportPupilViewModel.TuitionApplicant
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' Same nullable pattern as ReportAuthorisedBy: the all-zero Guid in design mode or with no
        ' model, otherwise the model's value or Nothing.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.TuitionApplicant.HasValue Then
            Return Me.LKReportPupilModel.TuitionApplicant
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("TuitionApplicant", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If

      Return language_string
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
          ' Visibility follows whether the model holds a tuition applicant reference, not whether
          ' SourceType is 1.
          If Me.TuitionApplicant.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'AuditionApplicant
  Public ReadOnly Property AuditionApplicant() As Guid? Implements ILKReportPupilViewModel.AuditionApplicant
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' The all-zero Guid in design mode or with no model; otherwise the model's nullable value
        ' or Nothing.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.AuditionApplicant.HasValue Then
            Return Me.LKReportPupilModel.AuditionApplicant
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property AuditionApplicant_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("AuditionApplicant", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property AuditionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Shown under Notspecified only when an audition applicant reference is present.
          If Me.AuditionApplicant.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'EventDelegate
  Public ReadOnly Property EventDelegate() As Guid? Implements ILKReportPupilViewModel.EventDelegate
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' Same nullable pattern as the other source references, so EventDelegate_Visible is True
        ' in the designer.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.EventDelegate.HasValue Then
            Return Me.LKReportPupilModel.EventDelegate
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("EventDelegate", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified, a missing event delegate reference hides the field.
          If Me.EventDelegate.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'StudyMember
  Public ReadOnly Property StudyMember() As Guid? Implements ILKReportPupilViewModel.StudyMember
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' The all-zero Guid in design mode or with no model; otherwise the model's value when it
        ' is set.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.StudyMember.HasValue Then
            Return Me.LKReportPupilModel.StudyMember
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property StudyMember_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("StudyMember", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property StudyMember_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyMember")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified, a missing study member reference hides the field.
          If Me.StudyMember.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'GroupMemberID
  Public ReadOnly Property GroupMemberID() As Guid? Implements ILKReportPupilViewModel.GroupMemberID
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKReportPupilModel Is Nothing) Then
        ' Same nullable pattern as the other source references.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.LKReportPupilModel IsNot Nothing Then
          If Me.LKReportPupilModel.GroupMemberID.HasValue Then
            Return Me.LKReportPupilModel.GroupMemberID
          End If
        End If
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Label As String
    Get
      Dim language_string As String = ""

      If UserGetLabelDsc("GroupMemberID", language_string) = False Then
        language_string = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
      End If

      Return language_string
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("GroupMemberID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified, visibility follows whether a group member reference is present.
          If Me.GroupMemberID.HasValue = False Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property



  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' The display name comes from the base class's GetDisplayName and is computed again on each
      ' read.
      Return GetDisplayName()
    End Get
  End Property

  ''' <summary>
  ''' Loads at most once. If a model is already held, the ID argument is ignored and nothing is
  ''' fetched, so passing a different ID does not switch the view model to another record.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
    If Me.LKReportPupilModel Is Nothing Then
      ' Always calls the proxy's lookup for a single item and awaits it; the call runs only when
      ' no model is present.
      Dim model_reply_context As Core.ServerLKModelReplyContext(Of LKReportPupilModel) = Await New ReportPupilProxy().ReportPupilLookupItemAsync(ID)
      ' On failure the proxy's reply is converted and returned, and LKReportPupilModel stays
      ' Nothing, so a later call will try the lookup again.
      If model_reply_context.Success = False Then Return model_reply_context.ToServerReplyContext
      ' Assigns through the property setter, so LKBaseModel is updated and LKReportPupilModel
      ' change notification is raised.
      Me.LKReportPupilModel = model_reply_context.Model
    End If
    ' The same path is taken whether the model was already present or has just been loaded, so
    ' callers cannot tell from this result whether a fetch happened.
    Return New Core.ServerReplyContext
  End Function

End Class
