' Exposes the teacher contact and tuition applicant fields linked to a pupil report as read-only
' properties. Each field has a value, a label and a visibility flag, and the date and status
' fields also have formatted text. Values are read with null-conditional access through the
' ReportTeacherID_TeacherLK and TuitionApplicant_TuitionApplicantLK lookups, or replaced by a
' fixed sample when Bootstrapper.IsDesignMode is set. Labels ask UserGetLabelDsc first and fall
' back to XperiosLanguage. Visibility asks UserCodeCheckVisibility first; on Notspecified, View
' mode hides empty fields and other modes show them. The getters keep no state of their own, so
' they can be read in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel


  ''' <summary>
  ''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility for
  ''' this key wins outright. With Notspecified, View mode hides the field when the address line is
  ''' empty, and any other view mode shows it whatever its value.
  ''' </summary>
  Public ReadOnly Property ReportTeacherID_AddressLine2_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' VB's = treats a Nothing string as equal to "", so a missing teacher lookup, which
            ' yields Nothing through ?., also hides the line in View mode.
            If Me.ReportTeacherID_AddressLine2 = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
      ' members, and such a value hides the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Bound by the attribute to the Town column of tblContact with a 50-character limit; there is no
  ''' setter here, so this property only reads through the teacher lookup.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property ReportTeacherID_Town() As String
    Get
      ' Design mode returns a fixed sample text without touching the lookup. At run time ?. gives
      ' Nothing instead of throwing when no teacher record is loaded.
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      Else
        Return ReportTeacherID_TeacherLK?.Town
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_Town_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' On True the user-defined label comes back through tmpLabel. Only on False is the language
      ' string fetched, with "Town" as both the key and the default text.
      If UserGetLabelDsc("ReportTeacherID_Town", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("Town", "Town")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property ReportTeacherID_Town_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' Same rule as the address line: an empty or missing town hides the field only in View
            ' mode, and edit-style modes keep it shown.
            If Me.ReportTeacherID_Town = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property ReportTeacherID_County() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(County Value)"
      Else
        ' County comes from the same teacher lookup as Town, so both are Nothing together when no
        ' teacher is loaded.
        Return ReportTeacherID_TeacherLK?.County
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_County_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' The language key "County" is shared with the default text; a user label registered under
      ' "ReportTeacherID_County" overrides both.
      If UserGetLabelDsc("ReportTeacherID_County", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("County", "County")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property ReportTeacherID_County_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            If Me.ReportTeacherID_County = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The post code column allows at most 10 characters, which is shorter than the 50 allowed for
  ''' Town and County.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property ReportTeacherID_PostCode() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PostCode Value)"
      Else
        Return ReportTeacherID_TeacherLK?.PostCode
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_PostCode_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' Here the key and default differ: "PostCode" is looked up, and "Post Code" with a space is
      ' shown when no translation exists.
      If UserGetLabelDsc("ReportTeacherID_PostCode", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property ReportTeacherID_PostCode_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            If Me.ReportTeacherID_PostCode = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The contact ID is a nullable Guid, so the attribute carries no MaxLength.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property ReportTeacherID_ZendevioContactID As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed placeholder Guid. Because it is a value rather than Nothing,
        ' the View-mode check below counts the field as filled.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Stays Nullable, so both a missing teacher lookup and a contact with no ID surface as
        ' Nothing.
        Return ReportTeacherID_TeacherLK?.ZendevioContactID
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_ZendevioContactID_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' The default text spells out the ID as "Zendevio Contact ID" for display.
      If UserGetLabelDsc("ReportTeacherID_ZendevioContactID", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property ReportTeacherID_ZendevioContactID_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' Guid fields are tested with Is Nothing rather than against "", so only an absent
            ' value hides the field in View mode.
            If Me.ReportTeacherID_ZendevioContactID Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property ReportTeacherID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Reads the flag from the teacher lookup; in design mode the sample value is False.
        Return ReportTeacherID_TeacherLK?.BlockAllCommunication
      End If
    End Get
  End Property
  Public ReadOnly Property ReportTeacherID_BlockAllCommunication_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' Label lookup follows the same user-first, language-second order as every other field here.
      If UserGetLabelDsc("ReportTeacherID_BlockAllCommunication", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property ReportTeacherID_BlockAllCommunication_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReportTeacherID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A Boolean always has a value, so both ViewMode branches show the field, and only an
          ' explicit Hide from UserCodeCheckVisibility can remove it.
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "PupilID")>
  Public ReadOnly Property TuitionApplicant_PupilID As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The pupil ID is read from the tuition applicant lookup, not from the teacher lookup used
        ' above, and is Nothing when no applicant is loaded.
        Return TuitionApplicant_TuitionApplicantLK?.PupilID
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_PupilID_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' Key "PupilID" with default text "Pupil ID".
      If UserGetLabelDsc("TuitionApplicant_PupilID", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_PupilID_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' A Nothing pupil ID, including one caused by a missing applicant, hides the field in
            ' View mode.
            If Me.TuitionApplicant_PupilID Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "Booker")>
  Public ReadOnly Property TuitionApplicant_Booker As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Booker is a nullable Guid read from the same applicant lookup as PupilID.
        Return TuitionApplicant_TuitionApplicantLK?.Booker
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_Booker_Label() As String
    Get
      Dim tmpLabel As String = ""
      If UserGetLabelDsc("TuitionApplicant_Booker", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("Booker", "Booker")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Booker_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' Same Is Nothing test as PupilID, so a booker is hidden in View mode only when
            ' absent.
            If Me.TuitionApplicant_Booker Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "ServiceType")>
  Public ReadOnly Property TuitionApplicant_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' ServiceType is a plain Guid, so when the applicant lookup is missing, If replaces the
        ' Nothing from ?. with Guid.Empty to give the non-nullable result.
        Return If(TuitionApplicant_TuitionApplicantLK?.ServiceType, Guid.Empty)
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_ServiceType_Label() As String
    Get
      Dim tmpLabel As String = ""
      If UserGetLabelDsc("TuitionApplicant_ServiceType", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ServiceType_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With a non-nullable Guid there is no empty test, and Notspecified shows the field in
          ' every mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "VenueContactID")>
  Public ReadOnly Property TuitionApplicant_VenueContactID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Same fallback as ServiceType: a missing applicant yields Guid.Empty, never Nothing.
        Return If(TuitionApplicant_TuitionApplicantLK?.VenueContactID, Guid.Empty)
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_VenueContactID_Label() As String
    Get
      Dim tmpLabel As String = ""
      If UserGetLabelDsc("TuitionApplicant_VenueContactID", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_VenueContactID_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' As with ServiceType, both ViewMode branches show the venue contact.
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "Debtor")>
  Public ReadOnly Property TuitionApplicant_Debtor As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Debtor keeps the nullable form, so it can be Nothing and is tested with Is Nothing
        ' below.
        Return TuitionApplicant_TuitionApplicantLK?.Debtor
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_Debtor_Label() As String
    Get
      Dim tmpLabel As String = ""
      If UserGetLabelDsc("TuitionApplicant_Debtor", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Debtor_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' A Nothing debtor hides the field in View mode; any Guid value shows it.
            If Me.TuitionApplicant_Debtor Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "ActivityPlan")>
  Public ReadOnly Property TuitionApplicant_ActivityPlan As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' ActivityPlan follows the nullable Guid pattern of Booker and Debtor.
        Return TuitionApplicant_TuitionApplicantLK?.ActivityPlan
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_ActivityPlan_Label() As String
    Get
      Dim tmpLabel As String = ""
      If UserGetLabelDsc("TuitionApplicant_ActivityPlan", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' The View-mode test mirrors Debtor: only an absent plan hides the field.
            If Me.TuitionApplicant_ActivityPlan Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' CDate parses this text with the current culture, giving 1 January 2000 as the
        ' design-mode sample.
        Return CDate("01-Jan-2000")
      Else
        ' A missing applicant gives Date.MinValue, which is also the value of Nothing for a Date,
        ' so the visibility check treats it as empty.
        Return If(TuitionApplicant_TuitionApplicantLK?.ApplicationDateTime, Date.MinValue)
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
    Get
      Dim strFormat As String = ""
      ' A user-supplied formatted value wins. Otherwise the date is formatted with the UI culture
      ' as day, abbreviated month and two-digit year. For example, 1 January 2000 becomes
      ' 01-Jan-00 in an English culture, and the Date.MinValue fallback becomes 01-Jan-01.
      If UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", strFormat) = False Then strFormat = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ApplicationDateTime)
      Return strFormat
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' The label is looked up separately from the formatted value, so a user override of one does
      ' not affect the other.
      If UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' Comparing a Date with Nothing compares it with Date.MinValue. The fallback for a
            ' missing applicant is therefore hidden in View mode, while any real date is shown.
            If Me.TuitionApplicant_ApplicationDateTime = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The application reference column allows at most 20 characters.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
  Public ReadOnly Property TuitionApplicant_ApplicationRef() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ApplicationRef Value)"
      Else
        Return TuitionApplicant_TuitionApplicantLK?.ApplicationRef
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_ApplicationRef_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' Key "ApplicationRef" with default text "Application Ref".
      If UserGetLabelDsc("TuitionApplicant_ApplicationRef", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' A Nothing reference from a missing applicant equals "" here, so it is hidden in View
            ' mode like an empty one.
            If Me.TuitionApplicant_ApplicationRef = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Status is stored as a single-character code, hence MaxLength 1; the _Formatted property turns
  ''' it into text.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
  Public ReadOnly Property TuitionApplicant_Status() As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode uses "A", so the formatted property shows "Active" in the designer.
        Return "A"
      Else
        Return TuitionApplicant_TuitionApplicantLK?.Status
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_Status_Formatted As String
    Get
      Dim strFormat As String = ""
      ' A user formatter takes precedence and its text is returned as is. When it declines, the
      ' code letter is mapped to fixed English text; for example, "Q" becomes "Waiting Schedule"
      ' and "Z" becomes "Progressing".
      If UserGetFormattedValue("TuitionApplicant_Status", strFormat) = False Then
        Select Case TuitionApplicant_Status
          Case "A" : Return "Active"
          Case "C" : Return "Cancelled Application"
          Case "D" : Return "Offer Declined"
          Case "E" : Return "Evaluating"
          Case "L" : Return "Considering"
          Case "M" : Return "Modification Requested"
          Case "O" : Return "Offered"
          Case "Q" : Return "Waiting Schedule"
          Case "R" : Return "Requested Cancellation"
          Case "T" : Return "Teacher Accepted"
          Case "V" : Return "Validation Required"
          Case "W" : Return "Waiting List"
          Case "Z" : Return "Progressing"
          ' An unlisted letter, or Nothing from a missing applicant, falls through to an empty
          ' string. These texts are not passed through XperiosLanguage as the labels are.
          Case Else : Return ""
        End Select
      Else
        Return strFormat
      End If
    End Get
  End Property
  Public ReadOnly Property TuitionApplicant_Status_Label() As String
    Get
      Dim tmpLabel As String = ""
      ' The label key is just "Status", so any translation registered for that key applies here.
      If UserGetLabelDsc("TuitionApplicant_Status", tmpLabel) = False Then tmpLabel = XperiosLanguage.GetLanguageString("Status", "Status")
      Return tmpLabel
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Status_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
            ' Checks the raw code, not the formatted text, so an unlisted but non-empty letter
            ' still shows the field with a blank description.
            If Me.TuitionApplicant_Status = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Visibility of each status choice has its own key. Unlike the field flags, it ignores ViewMode
  ''' and the current status, so Notspecified always shows the choice.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_Active_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      ' Only a result outside the three handled members hides the choice by default.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the Active choice, under the key TuitionApplicant_Status_Cancelled; each choice
  ''' is overridden separately, so hiding one leaves the others visible.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")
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
  ''' Key TuitionApplicant_Status_OfferDeclined; Notspecified shows the choice whatever the
  ''' applicant's current status is.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")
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
  ''' Key TuitionApplicant_Status_Evaluating, with the same Hide, Show and default-show rule as the
  ''' other choices.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")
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
  ''' Key TuitionApplicant_Status_Considering; a Hide here does not change the Status field's own
  ''' visibility, which uses a separate key.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_Considering_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")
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
  ''' Key TuitionApplicant_Status_ModificationRequested; like every choice flag in this class, it
  ''' defaults to visible when nothing is specified.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")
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

End Class
