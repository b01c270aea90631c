' Exposes the fields of the hire activity rate attached to this tuition invite as read-only
' bindable properties, each read from the rate held in HireActivityRate_ActivityRateLK. Most
' fields come as a set: the raw value, a _Formatted text, a _Label caption and a _Visible flag.
' Each _Formatted, _Label and _Visible getter first asks a user hook keyed by the field's name
' string, and uses built-in text or rules only when the hook gives no answer. In design mode the
' value getters return fixed samples instead of reading the lookup, so the other getters in a set
' also see those samples. Nothing here writes back to the rate.
Option Explicit On
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Columns - HireActivityRate"
#Region "A Column"
#Region "ActivityRateChargeBasis"
  ' ActivityRateChargeBasis Specific Values
  Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
    Get
      ' Visibility of the TermRate option of the charge basis depends only on the user hook: Hide
      ' gives False, and both Show and Notspecified give True.
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_TermRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      ' Reached only when the hook returns a CheckVisibilityEnum value other than the three
      ' handled above, so any unexpected value hides the item.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Same hook-only rule as TermRate above, keyed by the YearRate name string.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_YearRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' VSEditor ties this value to the ActivityPlanType column of tblActivityRate with a
  ''' one-character limit, which matches the single-letter codes that the _Formatted property
  ''' decodes.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
  Public ReadOnly Property HireActivityRate_ActivityPlanType As String
    Get
      ' In design mode the sample code "C" is returned without reading the lookup, so _Formatted
      ' shows "Classroom Lesson" and Editor visibility treats the field as filled.
      If Bootstrapper.IsDesignMode Then Return "C"
      ' The lookup property is read once into a local, so the null check and the field read below
      ' use the same instance.
      Dim activityRate = HireActivityRate_ActivityRateLK
      ' With no rate attached, the plan type is Nothing rather than an empty string; callers such
      ' as _Formatted test for that with Is Nothing.
      If activityRate Is Nothing Then Return Nothing
      Return activityRate.ActivityPlanType
    End Get
  End Property
  ''' <summary>
  ''' Turns the one-letter plan type code into display text. A user hook can override the text;
  ''' otherwise a fixed English table maps each known code.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ActivityPlanType_Formatted As String
    Get
      Dim value As String = ""
      ' A True result from the formatting hook means the field has been handled, and the text left
      ' in value is returned without applying the table below.
      If UserGetFormattedValue("HireActivityRate_ActivityPlanType", value) Then Return value
      ' A missing rate, and so a Nothing plan type, yields empty text rather than reaching the
      ' code table.
      If HireActivityRate_ActivityPlanType Is Nothing Then Return ""
      ' Codes are compared case-sensitively and exactly, so "c" or "C " do not match and fall
      ' through to Case Else.
      Select Case HireActivityRate_ActivityPlanType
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
        Case "U"
          Return "Undefined"
        ' Unknown codes give an empty string rather than the raw code, so a new code added to the
        ' data shows as blank until it is added here.
        Case Else
          Return ""
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Caption lookup: the label hook wins when it returns True; otherwise XperiosLanguage is asked
  ''' for the "ActivityPlanType" key, with "Activity Plan Type" as the fallback text.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ActivityPlanType_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_ActivityPlanType", value) Then Return value
      Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
    End Get
  End Property
  ''' <summary>
  ''' Unlike the option flags below, this visibility flag also depends on ViewMode when the hook
  ''' says Notspecified.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ActivityPlanType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In Editor mode an empty field is hidden; every other view mode shows it whatever its
          ' value.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              ' VB string equality treats Nothing as equal to "", so a missing rate (Nothing) and
              ' an empty code are both hidden here. In design mode the sample "C" keeps the field
              ' visible.
              If HireActivityRate_ActivityPlanType = "" Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      ' Catch-all for hook results outside the three handled values.
      Return False
    End Get
  End Property
  ' ActivityPlanType Specific Values
  Public ReadOnly Property HireActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
    Get
      ' Each plan-type option flag in this group follows the same rule: only the user hook
      ' decides, and Notspecified shows the option. The current plan type value is not consulted.
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_ClassroomLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_FirstPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_GroupLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_IndividualLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_Misc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_Misc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_SharedLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ActivityPlanType_Undefined_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ActivityPlanType_Undefined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Integer duration from the rate; the design-mode sample is 1 and a missing rate gives 0.
  ''' </summary>
  <VSEditor("tblActivityRate", "Duration")>
  Public ReadOnly Property HireActivityRate_Duration As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim activityRate = HireActivityRate_ActivityRateLK
      ' Returning 0 for a missing rate makes a missing rate and a stored duration of 0 look the
      ' same to callers.
      If activityRate Is Nothing Then Return 0
      Return activityRate.Duration
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_Duration_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_Duration", value) Then Return value
      Return XperiosLanguage.GetLanguageString("Duration", "Duration")
    End Get
  End Property
  ''' <summary>
  ''' Same Editor-mode rule as the plan type, applied to an Integer, where "empty" means zero.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              ' For an Integer, comparing with Nothing compares with 0, so a duration of 0 hides
              ' the field in Editor mode, as does a missing rate.
              If HireActivityRate_Duration = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Boolean flag copied from the rate; both design mode and a missing rate give False.
  ''' </summary>
  <VSEditor("tblActivityRate", "BandTimeEquivType")>
  Public ReadOnly Property HireActivityRate_BandTimeEquivType As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return False
      Return activityRate.BandTimeEquivType
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_BandTimeEquivType_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_BandTimeEquivType", value) Then Return value
      Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
    End Get
  End Property
  ''' <summary>
  ''' For this Boolean field the Notspecified branch has only Case Else, so it shows the field in
  ''' every view mode, including Editor, even when the flag is False.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_BandTimeEquivType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_BandTimeEquivType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Single value with a design-mode sample of 1.0 and 0 when no rate is attached.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeEquiv")>
  Public ReadOnly Property HireActivityRate_ContactTimeEquiv As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1.0
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return 0
      Return activityRate.ContactTimeEquiv
    End Get
  End Property
  ''' <summary>
  ''' Without a hook override the Single is written with "{0}" under the current culture, so 1.5 may
  ''' show as "1.5" or "1,5" depending on the decimal separator.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ContactTimeEquiv_Formatted As String
    Get
      Dim value As String = ""
      If UserGetFormattedValue("HireActivityRate_ContactTimeEquiv", value) Then Return value
      Return String.Format("{0}", HireActivityRate_ContactTimeEquiv)
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeEquiv_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_ContactTimeEquiv", value) Then Return value
      Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
    End Get
  End Property
  ''' <summary>
  ''' In Editor mode the field is hidden when the value is 0.0, because comparing a Single with
  ''' Nothing compares it with zero.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_ContactTimeEquiv_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ContactTimeEquiv")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              If HireActivityRate_ContactTimeEquiv = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Integer pupil count for the first contact-time band, with the same design-mode sample (1) and
  ''' missing-rate default (0) as Duration.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Pupils As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return 0
      Return activityRate.ContactTimeBand1Pupils
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Pupils_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_ContactTimeBand1Pupils", value) Then Return value
      ' The caption key is "ContactTimeBand1Pupils", but the fallback text reads "Pupil Number
      ' Band" rather than a spelled-out field name.
      Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Pupils_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ContactTimeBand1Pupils")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              ' A band pupil count of 0 is hidden in Editor mode, just like a missing rate.
              If HireActivityRate_ContactTimeBand1Pupils = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "BandTimeEquiv Section"
  ''' <summary>
  ''' First band duration as a Single; it follows the same pattern as ContactTimeEquiv: design
  ''' sample 1.0, missing rate 0.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Duration As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1.0
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return 0
      Return activityRate.ContactTimeBand1Duration
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Duration_Formatted As String
    Get
      Dim value As String = ""
      If UserGetFormattedValue("HireActivityRate_ContactTimeBand1Duration", value) Then Return value
      ' Plain "{0}" formatting under the current culture, with no fixed number of decimals, so
      ' 0.75 shows as "0.75" and 2 shows as "2".
      Return String.Format("{0}", HireActivityRate_ContactTimeBand1Duration)
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Duration_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_ContactTimeBand1Duration", value) Then Return value
      Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand1Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ContactTimeBand1Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              ' A zero duration or a missing rate hides this field in Editor mode; other view
              ' modes always show it.
              If HireActivityRate_ContactTimeBand1Duration = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "BandTimeEquiv Section"
  ''' <summary>
  ''' Second band duration; its value, formatting, caption and visibility rules mirror band 1, keyed
  ''' by the "ContactTimeBand2Duration" names.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
  Public ReadOnly Property HireActivityRate_ContactTimeBand2Duration As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1.0
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return 0
      Return activityRate.ContactTimeBand2Duration
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand2Duration_Formatted As String
    Get
      Dim value As String = ""
      If UserGetFormattedValue("HireActivityRate_ContactTimeBand2Duration", value) Then Return value
      ' Culture-dependent "{0}" formatting, the same as band 1.
      Return String.Format("{0}", HireActivityRate_ContactTimeBand2Duration)
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand2Duration_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_ContactTimeBand2Duration", value) Then Return value
      Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_ContactTimeBand2Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_ContactTimeBand2Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              If HireActivityRate_ContactTimeBand2Duration = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "Installments Section"
  ''' <summary>
  ''' Installment flag from the rate; False in design mode and when no rate is attached.
  ''' </summary>
  <VSEditor("tblActivityRate", "OfferInstallments")>
  Public ReadOnly Property HireActivityRate_OfferInstallments As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return False
      Return activityRate.OfferInstallments
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_OfferInstallments_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_OfferInstallments", value) Then Return value
      Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
    End Get
  End Property
  ''' <summary>
  ''' As with the other Boolean flags, Notspecified shows the field in all view modes, so a False
  ''' value is still displayed in Editor mode.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_OfferInstallments_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_OfferInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property
#End Region
#End Region
#Region "F Column"
#Region "FreePeriods Section"
  ''' <summary>
  ''' Single-character free-period code from tblActivityRate; the design-mode sample "A" formats as
  ''' "Academic Year".
  ''' </summary>
  <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
  Public ReadOnly Property HireActivityRate_FreePeriods As String
    Get
      ' The design-mode sample skips the lookup entirely, so _Formatted and _Visible also see "A".
      If Bootstrapper.IsDesignMode Then Return "A"
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return Nothing
      Return activityRate.FreePeriods
    End Get
  End Property
  ''' <summary>
  ''' Decodes the free-period code with the same shape as the plan type: hook first, then Nothing
  ''' gives "", then a fixed table.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_FreePeriods_Formatted As String
    Get
      Dim value As String = ""
      If UserGetFormattedValue("HireActivityRate_FreePeriods", value) Then Return value
      If HireActivityRate_FreePeriods Is Nothing Then Return ""
      ' Exact, case-sensitive match on the four known codes; for example "T" gives "Term" and "t"
      ' gives "".
      Select Case HireActivityRate_FreePeriods
        Case "A"
          Return "Academic Year"
        Case "N"
          Return "None"
        Case "T"
          Return "Term"
        Case "Y"
          Return "Year"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_FreePeriods_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_FreePeriods", value) Then Return value
      Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
    End Get
  End Property
  ''' <summary>
  ''' In Editor mode the field is hidden when the code is empty or Nothing, since VB treats Nothing
  ''' as equal to "". In other modes it is shown.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_FreePeriods_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_FreePeriods")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Editor
              ' The code "N" (None) is not empty, so a rate with no free periods still shows this
              ' field in Editor mode.
              If HireActivityRate_FreePeriods = "" Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ' FreePeriods Specific Values
  Public ReadOnly Property HireActivityRate_FreePeriods_AcademicYear_Visible As Boolean
    Get
      ' Each free-period option flag depends only on the user hook, and Notspecified shows it; the
      ' current code does not affect it.
      Select Case UserCodeCheckVisibility("HireActivityRate_FreePeriods_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_FreePeriods_None_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_FreePeriods_None")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_FreePeriods_Term_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_FreePeriods_Term")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_FreePeriods_Year_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_FreePeriods_Year")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

#End Region
#End Region
#Region "O Column"
  ''' <summary>
  ''' Boolean flag read from the rate; False in design mode or with no rate.
  ''' </summary>
  <VSEditor("tblActivityRate", "OfferTermBreakStart")>
  Public ReadOnly Property HireActivityRate_OfferTermBreakStart As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return False
      Return activityRate.OfferTermBreakStart
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_OfferTermBreakStart_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_OfferTermBreakStart", value) Then Return value
      Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_OfferTermBreakStart_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_OfferTermBreakStart")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Boolean flag read from the rate with the same defaults as the other flags in this group.
  ''' </summary>
  <VSEditor("tblActivityRate", "OfferDelivery")>
  Public ReadOnly Property HireActivityRate_OfferDelivery As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return False
      Return activityRate.OfferDelivery
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_OfferDelivery_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_OfferDelivery", value) Then Return value
      Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_OfferDelivery_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_OfferDelivery")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "R Column"
  ''' <summary>
  ''' Deposit-request flag; False in design mode and when no rate is attached.
  ''' </summary>
  <VSEditor("tblActivityRate", "RequestDeposit")>
  Public ReadOnly Property HireActivityRate_RequestDeposit As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return False
      Return activityRate.RequestDeposit
    End Get
  End Property
  Public ReadOnly Property HireActivityRate_RequestDeposit_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_RequestDeposit", value) Then Return value
      Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
    End Get
  End Property
  ''' <summary>
  ''' Notspecified shows the field in every view mode, whatever the flag's value.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_RequestDeposit_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireActivityRate_RequestDeposit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#Region "DiscountIfPupilInCentreTuition"
  ''' <summary>
  ''' Discount stored as a Single fraction; the design-mode sample 1.0 displays as a full 100%
  ''' through the P2 format below.
  ''' </summary>
  <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
  Public ReadOnly Property HireActivityRate_DiscountIfPupilInCentreTuition As Single
    Get
      ' Design mode returns 1.0 and a missing rate returns 0, so the formatted text is 100.00% or
      ' 0.00% in those cases.
      If Bootstrapper.IsDesignMode Then Return 1.0
      Dim activityRate = HireActivityRate_ActivityRateLK
      If activityRate Is Nothing Then Return 0
      Return activityRate.DiscountIfPupilInCentreTuition
    End Get
  End Property
  ''' <summary>
  ''' Percentage text for the discount, unless the formatting hook supplies its own text.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
    Get
      Dim value As String = ""
      If UserGetFormattedValue("HireActivityRate_DiscountIfPupilInCentreTuition", value) Then Return value
      ' "P2" multiplies by 100 and shows two decimals using the current culture's percent pattern,
      ' so 0.15 gives about "15.00%" (spacing and symbol position vary by culture).
      Return String.Format("{0:P2}", HireActivityRate_DiscountIfPupilInCentreTuition)
    End Get
  End Property
  ''' <summary>
  ''' Caption from the label hook, or the "DiscountIfPupilInCentreTuition" language key with its
  ''' English fallback.
  ''' </summary>
  Public ReadOnly Property HireActivityRate_DiscountIfPupilInCentreTuition_Label As String
    Get
      Dim value As String = ""
      If UserGetLabelDsc("HireActivityRate_DiscountIfPupilInCentreTuition", value) Then Return value
      Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
    End Get
  End Property
#End Region
#End Region
#End Region

End Class
