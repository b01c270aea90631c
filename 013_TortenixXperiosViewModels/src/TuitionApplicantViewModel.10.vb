' Exposes fields from two looked-up records, ActivityPlan_ActivityPlanLK and
' ActivityRate_ActivityRateLK, as read-only value, label, visibility and formatted-text properties
' for display. Each value property returns fixed placeholder text in design mode. Otherwise it
' reads the lookup record through null-conditional access, so a missing record gives Nothing
' instead of an error. Label, visibility and formatted properties ask a user hook first
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in
' rules only when the hook gives no answer. Field-level visibility depends on the value property,
' so it follows whatever the lookup record holds at the moment it is read.
Option Strict On
Imports Tortenix.Xperios.Core
Imports System.ComponentModel

Partial Public Class TuitionApplicantViewModel


#Region "Design Properties : ActivityPlan"

  ''' <summary>
  ''' A Hide or Show answer from UserCodeCheckVisibility is final. Only Notspecified reaches the
  ''' fallback rule, which looks at ViewMode and at whether ActivityPlan_DebtorTown is empty.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
    Get
      ' Starts as False, and every Select branch assigns it, so the returned value always comes
      ' from one of the cases below.
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlan_DebtorTown")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With ViewMode 0, an empty field is hidden. With any other ViewMode, the field shows
          ' even when it holds no value.
          If Me.ViewMode = 0 Then
            ' Visual Basic string equality treats Nothing as "". When ActivityPlan_ActivityPlanLK
            ' is Nothing, the value is Nothing, the comparison is True, and the field is hidden
            ' just as it would be for an empty string.
            bVisible = If(Me.ActivityPlan_DebtorTown = "", False, True)
          Else
            bVisible = True
          End If
        ' Any enum value other than the three named ones hides the field rather than showing it.
        Case Else
          bVisible = False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' The attribute records table tblContact, column DebtorPostCode and MaxLength 10. The getter
  ''' itself does not trim or check length; it returns what the record holds.
  ''' </summary>
  <VSEditor ("tblContact", "DebtorPostCode", MaxLength := 10)  >
  Public ReadOnly Property ActivityPlan_DebtorPostCode As String
    Get
      ' In design mode the placeholder is returned without touching the lookup record. At run time
      ' the ?. operator yields Nothing when ActivityPlan_ActivityPlanLK is not set.
      Return If(IsDesignMode, "(PostCode Value)", ActivityPlan_ActivityPlanLK?.DebtorPostCode)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
    Get
      ' Starts as "" and is returned unchanged whenever UserGetLabelDsc reports True. A True
      ' result that leaves it untouched therefore produces an empty label, not the default text.
      Dim strLabel As String = ""
      ' When no custom label is supplied, the language lookup uses key DebtorPostCode with "Debtor
      ' Post Code" as its default text.
      If Me.UserGetLabelDsc("ActivityPlan_DebtorPostCode", strLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtorPostCode","Debtor Post Code")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
    Get
      Dim bVisible As Boolean
      ' The key passed here matches the property-name prefix, so a visibility rule registered
      ' under "ActivityPlan_DebtorPostCode" controls this field.
      Select Case UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0
            ' In design mode the value is "(PostCode Value)", which is never empty, so a ViewMode
            ' 0 preview still shows the field.
            bVisible = if(Me.ActivityPlan_DebtorPostCode = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 20 is attached through the attribute only; nothing in this getter enforces it.
  ''' </summary>
  <VSEditor ("tblContact", "DebtorLandLine1", MaxLength := 20)  >
  Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
    Get
      ' At run time the value comes straight from DebtorLandLine1 on the lookup record, with
      ' Nothing when that record is missing.
      Return If(IsDesignMode, "(LandLine1 Value)", ActivityPlan_ActivityPlanLK?.DebtorLandLine1)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("ActivityPlan_DebtorLandLine1", strLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtorLandLine1","Debtor Land Line 1")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same fallback as the other field-level visibility properties. A blank or missing land
          ' line is hidden only when ViewMode is 0.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityPlan_DebtorLandLine1 = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 20, the same as DebtorLandLine1.
  ''' </summary>
  <VSEditor ("tblContact", "DebtorMobile1", MaxLength := 20)  >
  Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
    Get
      ' Returns the "(Mobile1 Value)" placeholder in design mode and DebtorMobile1 from the lookup
      ' record otherwise.
      Return If(IsDesignMode, "(Mobile1 Value)", ActivityPlan_ActivityPlanLK?.DebtorMobile1)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("ActivityPlan_DebtorMobile1", strLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtorMobile1","Debtor Mobile 1")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Example: with ViewMode 0 and DebtorMobile1 = "", the result is False. With ViewMode 1
          ' and the same empty value, it is True.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityPlan_DebtorMobile1 = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 100 for DebtorEmail, the widest of the contact columns in this region alongside
  ''' VenueName.
  ''' </summary>
  <VSEditor ("tblContact", "DebtorEmail", MaxLength := 100)  >
  Public ReadOnly Property ActivityPlan_DebtorEmail As String
    Get
      ' Returns the "(Email Value)" placeholder in design mode and the record's DebtorEmail
      ' otherwise.
      Return If(IsDesignMode, "(Email Value)", ActivityPlan_ActivityPlanLK?.DebtorEmail)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("ActivityPlan_DebtorEmail", strLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtorEmail","Debtor Email")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only a Notspecified answer reaches this test. Hide or Show from the hook bypasses the
          ' empty-value check entirely.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityPlan_DebtorEmail = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' Also mapped to table tblContact, with MaxLength 100.
  ''' </summary>
  <VSEditor ("tblContact", "VenueName", MaxLength := 100)  >
  Public ReadOnly Property ActivityPlan_VenueName As String
    Get
      ' In design mode this returns "(ContactName Value)", not a placeholder built from VenueName.
      ' At run time it reads VenueName from the ActivityPlan lookup record.
      Return If(IsDesignMode, "(ContactName Value)", ActivityPlan_ActivityPlanLK?.VenueName)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueName_Label As String
    Get
      Dim strLabel As String = ""
      ' The fallback label uses key VenueName and default text "Venue Name".
      If Me.UserGetLabelDsc("ActivityPlan_VenueName", strLabel) = False Then Return XperiosLanguage.GetLanguageString("VenueName","Venue Name")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlan_VenueName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A missing lookup record makes VenueName Nothing, which compares equal to "", so in
          ' ViewMode 0 the field is hidden.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityPlan_VenueName = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

#End Region

#Region "Design Properties : ActivityRate"

  ''' <summary>
  ''' The ActivityRate region reads from ActivityRate_ActivityRateLK, not the ActivityPlan record,
  ''' so these fields can be empty while the plan fields are filled.
  ''' </summary>
  <VSEditor ("tblActivityRate", "ActivityRateDsc", MaxLength := 500)  >
  Public ReadOnly Property ActivityRate_ActivityRateDsc As String
    Get
      ' The design-mode placeholder is "(ActivityRateDsc Value)". At run time, Nothing is returned
      ' when no rate record is loaded.
      Return If(IsDesignMode, "(ActivityRateDsc Value)", ActivityRate_ActivityRateLK?.ActivityRateDsc)
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
    Get
      Dim strLabel As String = ""
      ' The key is ActivityRateDsc, but the default label text is just "Activity Rate".
      If Me.UserGetLabelDsc("ActivityRate_ActivityRateDsc", strLabel) = False Then Return XperiosLanguage.GetLanguageString("ActivityRateDsc","Activity Rate")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityRate_ActivityRateDsc = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' A one-character code column. The readable text comes from
  ''' ActivityRate_ActivityRateType_Formatted.
  ''' </summary>
  <VSEditor ("tblActivityRate", "ActivityRateType", MaxLength := 1)  >
  Public ReadOnly Property ActivityRate_ActivityRateType As String
    Get
      ' Design mode returns "D", a code that the formatted property maps to "Pupil Billed Tuition
      ' Charge", so designer previews show real description text.
      Return If(IsDesignMode, "D", ActivityRate_ActivityRateLK?.ActivityRateType)
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue gets the first chance. Only when it returns False is the code translated
  ''' by the fixed table below.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Me.UserGetFormattedValue("ActivityRate_ActivityRateType", strFormatted) = False Then
        ' A missing rate record gives Nothing here, which returns "" before the Select is reached.
        If Me.ActivityRate_ActivityRateType Is Nothing Then
          Return ""
        Else
          Select Case Me.ActivityRate_ActivityRateType
            Case "D"
              Return "Pupil Billed Tuition Charge"
            Case "G"
              Return "Group Membership Charge"
            Case "H"
              Return "Hire Charge"
            Case "S"
              Return "School Billed Tuition Charge"
            Case "W"
              Return "School Billed Workshop Charge"
            ' An unrecognised code, for example "X", yields "" rather than the raw code, so an
            ' unknown code looks the same as no value.
            Case Else
              Return ""
          End Select
        End If
      End If
	  ' Reached only when UserGetFormattedValue returned True; its text is returned as it stands.
	  Return strFormatted
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
    Get
      Dim strLabel As String = ""
      ' The fallback label uses key ActivityRateType and default text "Activity Rate Type".
      If Me.UserGetLabelDsc("ActivityRate_ActivityRateType", strLabel) = False Then Return XperiosLanguage.GetLanguageString("ActivityRateType","Activity Rate Type")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The emptiness test is made on the raw code, not the formatted text. An unrecognised
          ' non-empty code therefore stays visible in ViewMode 0 even though its formatted text is
          ' "".
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityRate_ActivityRateType = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' Per-option visibility, keyed by the field name plus an option suffix. Unlike the field-level
  ''' properties, Notspecified always shows the option, whatever the current value or ViewMode.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
    Get
      ' No local variable is used here; each case returns directly, and only Hide or an unlisted
      ' enum value returns False.
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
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
  ''' The same rule applies for the option keyed
  ''' "ActivityRate_ActivityRateType_GroupMembershipCharge": hidden only on Hide or an unlisted enum
  ''' value.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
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
  ''' The option keyed "ActivityRate_ActivityRateType_HireCharge" is shown by default unless the
  ''' hook returns Hide.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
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
  ''' The key suffix here is IndirectTuitionCharge. Like every option property, it depends only on
  ''' the hook's answer.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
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
  ''' The option keyed "ActivityRate_ActivityRateType_Workshop" is shown unless the hook hides it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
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
  ''' A one-character charge-basis code with MaxLength 1. The readable text comes from the
  ''' _Formatted property below.
  ''' </summary>
  <VSEditor ("tblActivityRate", "ActivityRateChargeBasis", MaxLength := 1)  >
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
    Get
      ' Design mode returns "H", so a designer preview of the formatted property shows "Charge per
      ' Hour".
      Return If(IsDesignMode, "H", ActivityRate_ActivityRateLK?.ActivityRateChargeBasis)
    End Get
  End Property

  ''' <summary>
  ''' Translates six codes (H, M, P, S, T, Y) when UserGetFormattedValue gives no text. Nothing and
  ''' any other code both give "".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Me.UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", strFormatted) = False Then
        If Me.ActivityRate_ActivityRateChargeBasis Is Nothing Then
          Return ""
        Else
          Select Case Me.ActivityRate_ActivityRateChargeBasis
            Case "H"
              Return "Charge per Hour"
            Case "M"
              Return "Monthly"
            Case "P"
              Return "Provision"
            Case "S"
              Return "Charge per Session"
            Case "T"
              Return "Charge per Term"
            Case "Y"
              ' "Y" maps to a combined year/provision description, while "P" above maps to
              ' "Provision" alone.
              Return "Charge per Year/Provision"
            Case Else
              Return ""
          End Select
        End If
      End If
	  Return strFormatted
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
    Get
      Dim strLabel As String = ""
      ' The fallback label uses key ActivityRateChargeBasis and default text "Activity Rate Charge
      ' Basis".
      If Me.UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", strLabel) = False Then Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis","Activity Rate Charge Basis")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With ViewMode 0, a rate record whose charge basis is "" or Nothing hides this field.
          ' Other view modes show it regardless.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityRate_ActivityRateChargeBasis = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' The option suffix is HourlyRate. Its visibility comes only from the hook, and Notspecified
  ''' shows it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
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
  ''' The option keyed "ActivityRate_ActivityRateChargeBasis_Monthly" is shown unless the hook
  ''' returns Hide.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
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
  ''' The option keyed "ActivityRate_ActivityRateChargeBasis_Provision" follows the same hook-only
  ''' rule.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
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
  ''' The option suffix is SessionRate; it is hidden only by Hide or an unlisted enum value.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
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
  ''' The option suffix is TermRate, with the same default-visible behaviour as the other options.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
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
  ''' The option suffix is YearRate, and it is shown by default when no rule is specified.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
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
  ''' This comes from column ActivityPlanType of tblActivityRate, read from the rate record, not
  ''' from the ActivityPlan lookup.
  ''' </summary>
  <VSEditor ("tblActivityRate", "ActivityPlanType", MaxLength := 1)  >
  Public ReadOnly Property ActivityRate_ActivityPlanType As String
    Get
      ' Design mode returns "C", which the formatted property renders as "Classroom Lesson".
      Return If(IsDesignMode, "C", ActivityRate_ActivityRateLK?.ActivityPlanType)
    End Get
  End Property

  ''' <summary>
  ''' Translates seven codes (C, F, G, I, M, S, U) when no user-formatted text is supplied.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Me.UserGetFormattedValue("ActivityRate_ActivityPlanType", strFormatted) = False Then
        If Me.ActivityRate_ActivityPlanType Is Nothing Then
          Return ""
        Else
          Select Case Me.ActivityRate_ActivityPlanType
            Case "C"
              Return "Classroom Lesson"
            Case "F"
              Return "First Period"
            Case "G"
              Return "Group Lesson"
            Case "I"
              Return "Individual Lesson"
            Case "M"
              Return "Misc"
            Case "S"
              Return "Shared Lesson"
            ' "U" has its own text, "Undefined", so it is distinct from an unrecognised code,
            ' which formats as "".
            Case "U"
              Return "Undefined"
            Case Else
              Return ""
          End Select
        End If
      End If
	  Return strFormatted
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
    Get
      Dim strLabel As String = ""
      ' The fallback label uses key ActivityPlanType and default text "Activity Plan Type".
      If Me.UserGetLabelDsc("ActivityRate_ActivityPlanType", strLabel) = False Then Return XperiosLanguage.GetLanguageString("ActivityPlanType","Activity Plan Type")
	  Return strLabel
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
    Get
      Dim bVisible As Boolean
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          bVisible=False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          bVisible=True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Example: with ViewMode 0 and no rate record loaded, the value is Nothing, the
          ' comparison with "" is True, and the field is hidden.
          If Me.ViewMode = 0
            bVisible = if(Me.ActivityRate_ActivityPlanType = "",False, True)
          Else
            bVisible=True
          End If
        Case Else
          bVisible=False
      End Select
      Return bVisible
    End Get
  End Property

  ''' <summary>
  ''' The option keyed "ActivityRate_ActivityPlanType_ClassroomLesson" is visible unless the hook
  ''' says Hide or returns an unlisted value.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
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
  ''' The option suffix is FirstPeriod, with hook-only visibility and shown by default.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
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
  ''' The option suffix is GroupLesson; Notspecified returns True.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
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
  ''' The option suffix is IndividualLesson, following the same rule as the other plan-type options.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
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
  ''' The option suffix is Misc; it is hidden only on Hide or an unlisted enum value.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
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
  ''' The option suffix is SharedLesson, and it is shown unless the hook hides it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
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

#End Region

End Class
