' Exposes, for the record reached through TeacherID_TeacherLK, the data behind each record card
' field: the raw value, a display label, a date string for date fields, and a Boolean that says
' whether the field is shown. Each getter first asks a per-field user hook
' (UserCodeCheckVisibility, UserGetFormattedValue or UserGetLabelDsc), keyed by a string such as
' "TeacherID_PLINotes". It falls back to built-in behaviour only when the hook gives no answer.
' Visibility fallbacks also look at ViewMode and at the field's current value, and value getters
' return fixed text in design mode so no lookup is made. The getters keep no state of their own
' and can be read in any order.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
  Implements IActivityServiceViewModel

#Region "Record Card Fields"

  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
    Get
      ' Visibility here comes from the user hook alone. Hide gives False, while Show and
      ' Notspecified both give True, so unlike the field flags further down, ViewMode and any
      ' value are never consulted. The key is the property name without its "_Visible" suffix, the
      ' convention every key in this region follows.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      ' Reached only when the hook returns a CheckVisibilityEnum value other than the three
      ' handled above; such a value hides the flag.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
    Get
      ' Same three-way mapping as the flag above. The key string is the only link to the hook's
      ' rule for this flag, so the key and the property name must be changed together.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
    Get
      ' The key repeats the property name's spelling exactly, and the hook is matched on that
      ' string alone.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
    Get
      ' Notspecified shows this flag even in View mode, because no value exists here to test for
      ' emptiness.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
    Get
      ' Same mapping: only an explicit Hide, or an enum value not listed, turns the flag off.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
    Get
      ' Flags of this group differ only in their key string; each is evaluated afresh on every
      ' read, with no caching.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
    Get
      ' Last of the EWC registration category flags. None of them has a value, label or ViewMode
      ' rule in this region, only this hook-driven visibility.
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingTraining
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingTraining")>
  Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
    Get
      ' In design mode, returns a fixed date so that the designer has something to render without
      ' reading TeacherID_TeacherLK. CDate converts the string when the getter runs.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' The null-conditional ?. yields Nothing when TeacherID_TeacherLK is Nothing, so the
      ' property returns an empty Date? instead of throwing.
      Return TeacherID_TeacherLK?.SafeguardingTraining
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingTraining
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
    Get
      ' Starts as "" so that a missing date or an unanswered hook never yields Nothing.
      Dim _rv As String = ""
      ' A True result means the hook has put its own text in _rv, which is returned unchanged.
      ' Only False falls through to the default formatting.
      If UserGetFormattedValue("TeacherID_SafeguardingTraining", _rv) = False Then
        ' Formats with the UI culture rather than CurrentCulture, so month abbreviations follow
        ' the interface language. For example, 5 March 2024 under an English UI culture gives
        ' "05-Mar-24". The HasValue guard keeps the result "" when there is no date.
        If Me.TeacherID_SafeguardingTraining.HasValue Then _rv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_SafeguardingTraining)
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingTraining
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
    Get
      ' Stays "" only if the hook returns True without filling it.
      Dim _rv As String = ""
      ' When the hook declines, XperiosLanguage.GetLanguageString is given the column name as the
      ' key and the readable text written here as its second argument.
      If UserGetLabelDsc("TeacherID_SafeguardingTraining", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingTraining
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
    Get
      ' If the hook says Hide or Show, that answer wins. With Notspecified, View mode hides a
      ' field that has no date, and every other mode shows the field even when it is empty.
      Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only ViewModeEnum.View is handled specially; every other mode lands in Case Else.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Is Nothing on a Date? is true when the nullable has no value, which also covers
              ' TeacherID_TeacherLK being Nothing.
              If Me.TeacherID_SafeguardingTraining Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      ' Reached only for a hook result outside Hide, Show and Notspecified.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation
  ''' </summary>
  <VSEditor("tblTeacher", "LastObservation")>
  Public ReadOnly Property TeacherID_LastObservation As Date?
    Get
      ' Same design-mode shortcut and null-conditional read as SafeguardingTraining, taking
      ' LastObservation instead.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Return TeacherID_TeacherLK?.LastObservation
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Formatted As String
    Get
      Dim _rv As String = ""
      If UserGetFormattedValue("TeacherID_LastObservation", _rv) = False Then
        ' Same dd-MMM-yy pattern in the UI culture; a null date leaves the result "".
        If Me.TeacherID_LastObservation.HasValue Then _rv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation)
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_LastObservation", _rv) = False Then
        ' Key "LastObservation" and the text "Last Observation" are used only when UserGetLabelDsc
        ' returns False.
        _rv = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In View mode the decision rests on TeacherID_LastObservation, so a missing record also
          ' hides the field.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If Me.TeacherID_LastObservation Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.NINumber
  ''' </summary>
  <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
  Public ReadOnly Property TeacherID_NINumber As String
    Get
      ' Design mode returns a bracketed text built from the column name instead of reading the
      ' record.
      If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
      ' Returns Nothing when TeacherID_TeacherLK is Nothing. The MaxLength of 20 sits on the
      ' VSEditor attribute and is not checked by this getter.
      Return TeacherID_TeacherLK?.NINumber
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.NINumber
  ''' </summary>
  Public ReadOnly Property TeacherID_NINumber_Label As String
    Get
      ' String fields have no _Formatted companion; only the Date? fields in this region get one.
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_NINumber", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.NINumber
  ''' </summary>
  Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_NINumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In VB, comparing a String to "" with = treats Nothing as empty, so this hides the
              ' field both when TeacherID_TeacherLK is Nothing and when the stored text is blank.
              ' Text made only of spaces is not empty and stays visible.
              If Me.TeacherID_NINumber = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.JobRole
  ''' </summary>
  <VSEditor("tblTeacher", "JobRole")>
  Public ReadOnly Property TeacherID_JobRole As Guid?
    Get
      ' Design mode returns a Guid parsed from a constant string, without touching
      ' TeacherID_TeacherLK.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' JobRole is exposed as the raw Guid?. This region builds no display text for it, so there
      ' is no _Formatted property.
      Return TeacherID_TeacherLK?.JobRole
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.JobRole
  ''' </summary>
  Public ReadOnly Property TeacherID_JobRole_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_JobRole", _rv) = False Then
        ' Falls back to the key "JobRole" with "Job Role" as the text.
        _rv = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.JobRole
  ''' </summary>
  Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_JobRole")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A Guid? counts as missing only when it is Nothing; any Guid value keeps the field
              ' visible in View mode.
              If Me.TeacherID_JobRole Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation1
  ''' </summary>
  <VSEditor("tblTeacher", "LastObservation1")>
  Public ReadOnly Property TeacherID_LastObservation1 As Date?
    Get
      ' A separate Date? column from LastObservation, read through the same null-conditional path.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Return TeacherID_TeacherLK?.LastObservation1
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation1
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
    Get
      Dim _rv As String = ""
      If UserGetFormattedValue("TeacherID_LastObservation1", _rv) = False Then
        ' Formatted independently of LastObservation; each date has its own hook key, so a hook
        ' can format one and leave the other to the default.
        If Me.TeacherID_LastObservation1.HasValue Then _rv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation1)
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation1
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_LastObservation1", _rv) = False Then
        ' The fallback text "Last Observation 1" keeps this label distinct from LastObservation's.
        _rv = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.LastObservation1
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Hidden in View mode only when this second observation date is missing, whatever
              ' LastObservation holds.
              If Me.TeacherID_LastObservation1 Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingNotes
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
  Public ReadOnly Property TeacherID_SafeguardingNotes As String
    Get
      ' The MaxLength of 255 on the attribute is metadata only; the getter returns whatever the
      ' record holds.
      If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
      ' Nothing comes back when TeacherID_TeacherLK is Nothing, and the Visible check treats that
      ' as empty.
      Return TeacherID_TeacherLK?.SafeguardingNotes
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingNotes
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_SafeguardingNotes", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.SafeguardingNotes
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Nothing and "" both hide the notes in View mode, as described for NINumber.
              If Me.TeacherID_SafeguardingNotes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.ObservationNotes
  ''' </summary>
  <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
  Public ReadOnly Property TeacherID_ObservationNotes As String
    Get
      ' Design-mode text follows the "(Column Value)" pattern used by every string field here.
      If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
      ' MaxLength 1000 is declared on the attribute, the largest in this region; this getter does
      ' not truncate.
      Return TeacherID_TeacherLK?.ObservationNotes
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.ObservationNotes
  ''' </summary>
  Public ReadOnly Property TeacherID_ObservationNotes_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_ObservationNotes", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.ObservationNotes
  ''' </summary>
  Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Empty or missing notes are hidden in View mode; in other modes the field is shown
              ' so that it can appear even while blank.
              If Me.TeacherID_ObservationNotes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLIExpires
  ''' </summary>
  <VSEditor("tblTeacher", "PLIExpires")>
  Public ReadOnly Property TeacherID_PLIExpires As Date?
    Get
      ' Date? field with the same design-mode date as the other date fields.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Return TeacherID_TeacherLK?.PLIExpires
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLIExpires
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
    Get
      Dim _rv As String = ""
      If UserGetFormattedValue("TeacherID_PLIExpires", _rv) = False Then
        ' The HasValue guard keeps "" for a missing expiry date instead of formatting Nothing.
        If Me.TeacherID_PLIExpires.HasValue Then _rv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_PLIExpires)
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLIExpires
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_PLIExpires", _rv) = False Then
        ' Key and fallback text are both the bare column name "PLIExpires".
        _rv = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLIExpires
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' With Notspecified in View mode, a null expiry date hides the field; a hook result
              ' of Show overrides that.
              If Me.TeacherID_PLIExpires Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLINotes
  ''' </summary>
  <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
  Public ReadOnly Property TeacherID_PLINotes As String
    Get
      ' String field read straight from TeacherID_TeacherLK, with MaxLength 255 on its attribute.
      If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
      Return TeacherID_TeacherLK?.PLINotes
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLINotes
  ''' </summary>
  Public ReadOnly Property TeacherID_PLINotes_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_PLINotes", _rv) = False Then
        ' Key and fallback text are both "PLINotes".
        _rv = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.PLINotes
  ''' </summary>
  Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' String emptiness check; whitespace-only notes are not treated as empty.
              If Me.TeacherID_PLINotes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactName
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
  Public ReadOnly Property TeacherID_EmergencyContactName As String
    Get
      ' Design mode returns "(EmergencyContactName Value)" without reading the record.
      If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
      Return TeacherID_TeacherLK?.EmergencyContactName
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactName
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_EmergencyContactName", _rv) = False Then
        ' The fallback text "Emergency Contact Name" applies only when the hook leaves the label
        ' unset.
        _rv = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactName
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Hidden in View mode when the name is Nothing or "", unless the hook decides first.
              If Me.TeacherID_EmergencyContactName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactTelNo
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
  Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
    Get
      ' The MaxLength of 20 matches the one on NINumber; it is metadata only here.
      If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
      Return TeacherID_TeacherLK?.EmergencyContactTelNo
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactTelNo
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactTelNo
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Same empty-string rule; a number of spaces counts as present.
              If Me.TeacherID_EmergencyContactTelNo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactEmail
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
  Public ReadOnly Property TeacherID_EmergencyContactEmail As String
    Get
      ' Returns the stored e-mail text unchanged; no format is checked in this getter.
      If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
      Return TeacherID_TeacherLK?.EmergencyContactEmail
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactEmail
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_EmergencyContactEmail", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.EmergencyContactEmail
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode a missing e-mail hides the field; in every other mode it is shown.
              If Me.TeacherID_EmergencyContactEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.Archive
  ''' </summary>
  Public ReadOnly Property TeacherID_Archive_Label As String
    Get
      ' Archive has only a label and a visibility flag in this region; no getter here reads an
      ' Archive value from TeacherID_TeacherLK.
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_Archive", _rv) = False Then
        _rv = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.Archive
  ''' </summary>
  Public ReadOnly Property TeacherID_Archive_Visible As Boolean
    Get
      ' Hide and Show come from the hook as elsewhere. With Notspecified, the inner Select Case on
      ' ViewMode has empty branches and falls through to Return True, so Archive is shown in every
      ' mode, View included, whatever its value.
      Select Case UserCodeCheckVisibility("TeacherID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches are empty, so ViewMode has no effect on the result.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
            Case Else
          End Select
          Return True
      End Select
      ' Reached only for a hook result outside the three handled values.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.Title
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property TeacherID_Title As String
    Get
      ' Title and FirstName carry tblContact on their VSEditor attribute, while the fields above
      ' carry tblTeacher, yet both are read from TeacherID_TeacherLK like the rest.
      If Bootstrapper.IsDesignMode Then Return "(Title Value)"
      ' Returns Nothing when TeacherID_TeacherLK is Nothing; MaxLength 10 is attribute metadata
      ' only.
      Return TeacherID_TeacherLK?.Title
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.Title
  ''' </summary>
  Public ReadOnly Property TeacherID_Title_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_Title", _rv) = False Then
        ' Key and fallback text are both "Title".
        _rv = XperiosLanguage.GetLanguageString("Title", "Title")
      End If
      Return _rv
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.Title
  ''' </summary>
  Public ReadOnly Property TeacherID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A missing or blank title is hidden in View mode; other modes show the field.
              If Me.TeacherID_Title = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.FirstName
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property TeacherID_FirstName As String
    Get
      ' Design mode returns "(FirstName Value)"; MaxLength 30 sits on the attribute.
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
      ' Read through the same null-conditional path, so a Nothing TeacherID_TeacherLK gives
      ' Nothing.
      Return TeacherID_TeacherLK?.FirstName
    End Get
  End Property
  ''' <summary>
  ''' TeacherID.FirstName
  ''' </summary>
  Public ReadOnly Property TeacherID_FirstName_Label As String
    Get
      Dim _rv As String = ""
      If UserGetLabelDsc("TeacherID_FirstName", _rv) = False Then
        ' Without a hook label, the text is looked up under "FirstName", with "First Name" given
        ' as the second argument.
        _rv = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return _rv
    End Get
  End Property
#End Region
End Class
