' Exposes the fields of the activity rate linked to a group as read-only, display-ready
' properties, each mirrored from the LKActivityRateViewModel that ActivityRate_ActivityRateLK
' returns. Every field follows one pattern. A value property returns a fixed sample in design mode
' and otherwise reads the linked rate. A label property lets a user hook override a
' language-string lookup. A visibility property asks UserCodeCheckVisibility and, when that gives
' no answer, falls back on ViewMode. Coded fields also get a formatted property that maps single
' letters to English text, plus one visibility switch per option; nothing is cached, so each
' getter reads the linked rate afresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
	Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Activity Rate"

#Region "Activity Rate - ActivityRateDsc"

	''' <summary>
	''' The attribute ties this property to the ActivityRateDsc column of tblActivityRate with a
	''' 500-character limit; the property has no setter, so the value can only change through the
	''' linked rate.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
	Public ReadOnly Property ActivityRate_ActivityRateDsc As String
		Get
			' In the designer a fixed placeholder is returned before ActivityRate_ActivityRateLK
			' is touched, so bound controls show sample text without any linked rate.
			If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
			' The linked rate is fetched on every read and not stored here, so the result always
			' follows whatever ActivityRate_ActivityRateLK returns at that moment.
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			' With no linked rate the description is Nothing; callers that compare it with ""
			' using VB's = operator treat it as empty.
			If Parent Is Nothing Then Return Nothing
			Return Parent.ActivityRateDsc
		End Get
	End Property

	''' <summary>
	''' Label text comes from the user hook first, keyed by the full property name, and otherwise
	''' from the language table, keyed by the bare column name.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
		Get
			Dim lLabel As String = ""
			' When UserGetLabelDsc returns True, whatever it left in lLabel is used, even an empty
			' string, and the language lookup is skipped.
			If UserGetLabelDsc("ActivityRate_ActivityRateDsc", lLabel) = True Then Return lLabel
			' Fallback is the language string for "ActivityRateDsc", with "Activity Rate" as its
			' default text.
			Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
		End Get
	End Property

	''' <summary>
	''' Visibility resolves in two stages: an explicit Hide or Show from UserCodeCheckVisibility
	''' decides outright, while Notspecified hands off to ViewMode, where card mode hides an empty
	''' description and every other mode shows it.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' Example: in card mode with no linked rate the description is Nothing,
						' and Nothing = "" is True in VB, so False is returned and the empty field
						' takes no room on the card.
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ActivityRateDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				' Any enum value other than the three handled ones hides the field.
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ActivityRateType"

	''' <summary>
	''' Single-character code column; the letters the formatter below decodes are D, G, H, S and W.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
	Public ReadOnly Property ActivityRate_ActivityRateType As String
		Get
			' "D" is one of the decoded letters, so unless the formatting hook overrides it, the
			' designer shows "Pupil Billed Tuition Charge" in formatted bindings.
			If Bootstrapper.IsDesignMode Then Return "D"
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			If Parent Is Nothing Then Return Nothing
			Return Parent.ActivityRateType
		End Get
	End Property

	''' <summary>
	''' Turns the stored code into display text: the user hook may supply the text, a missing code
	''' gives "", and each known letter maps to a fixed English phrase that does not pass through
	''' XperiosLanguage.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
		Get
			Dim lLabel As String = ""
			If UserGetFormattedValue("ActivityRate_ActivityRateType", lLabel) = True Then Return lLabel
			' The value property is read twice, once for this check and again for the Select, so
			' the linked rate is looked up twice per call.
			If ActivityRate_ActivityRateType Is Nothing Then Return ""
			Select Case ActivityRate_ActivityRateType
				Case "D" : Return "Pupil Billed Tuition Charge"
				Case "G" : Return "Group Membership Charge"
				Case "H" : Return "Hire Charge"
				Case "S" : Return "School Billed Tuition Charge"
				Case "W" : Return "School Billed Workshop Charge"
				' Any letter outside these five, and an empty string, yields "" rather than the
				' raw code.
				Case Else : Return ""
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ActivityRateType", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
		End Get
	End Property

	''' <summary>
	''' Same two-stage rule as the description: in card mode a code that is Nothing or "" hides the
	''' field.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ActivityRateType = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Per-option switch: only the user hook can hide it, and Notspecified shows it whatever the
	''' view mode or the current code, since neither ViewMode nor the value is read. Its key is
	''' separate from the field key, so the hook can answer for each option on its own.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule as the other option switches, checked against the GroupMembershipCharge key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the HireCharge key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the IndirectTuitionCharge key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Like every option switch here, the default is visible, and an enum value outside Hide, Show
	''' and Notspecified hides it.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ActivityRateChargeBasis"

	''' <summary>
	''' Charge basis is also a single-letter code; the formatter decodes H, M, P, S, T and Y.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
		Get
			' "H" decodes to "Charge per Hour", which gives the designer a readable sample in
			' formatted bindings.
			If Bootstrapper.IsDesignMode Then Return "H"
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			If Parent Is Nothing Then Return Nothing
			Return Parent.ActivityRateChargeBasis
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
		Get
			Dim lLabel As String = ""
			If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", lLabel) = True Then Return lLabel
			If ActivityRate_ActivityRateChargeBasis Is Nothing Then Return ""
			Select Case ActivityRate_ActivityRateChargeBasis
				Case "H" : Return "Charge per Hour"
				Case "M" : Return "Monthly"
				Case "P" : Return "Provision"
				Case "S" : Return "Charge per Session"
				Case "T" : Return "Charge per Term"
				Case "Y" : Return "Charge per Year/Provision"
				Case Else : Return ""
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
		End Get
	End Property

	''' <summary>
	''' In card mode a charge basis that is Nothing or "" hides the field; other modes show it
	''' unless the hook says otherwise.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ActivityRateChargeBasis = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Option switches for the charge basis are keyed HourlyRate, Monthly, Provision, SessionRate,
	''' TermRate and YearRate; each one is visible unless the hook returns Hide.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the Monthly key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the Provision key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the SessionRate key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the TermRate key.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule, checked against the YearRate key, the last of the charge-basis switches.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ActivityPlanType"

	''' <summary>
	''' Plan-type code; the formatter decodes C, F, G, I, M, S and U.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
	Public ReadOnly Property ActivityRate_ActivityPlanType As String
		Get
			' "C" decodes to "Classroom Lesson", giving the designer a readable sample.
			If Bootstrapper.IsDesignMode Then Return "C"
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			If Parent Is Nothing Then Return Nothing
			Return Parent.ActivityPlanType
		End Get
	End Property

	''' <summary>
	''' Same decoding order as the other formatters: hook, then Nothing to "", then the letter map.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
		Get
			Dim lLabel As String = ""
			If UserGetFormattedValue("ActivityRate_ActivityPlanType", lLabel) = True Then Return lLabel
			If ActivityRate_ActivityPlanType Is Nothing Then Return ""
			Select Case ActivityRate_ActivityPlanType
				Case "C" : Return "Classroom Lesson"
				Case "F" : Return "First Period"
				Case "G" : Return "Group Lesson"
				Case "I" : Return "Individual Lesson"
				Case "M" : Return "Misc"
				Case "S" : Return "Shared Lesson"
				' "U" decodes to the word "Undefined", while an unlisted letter decodes to "", so
				' the two cases look different on screen.
				Case "U" : Return "Undefined"
				Case Else : Return ""
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ActivityPlanType", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
		End Get
	End Property

	''' <summary>
	''' In card mode a plan type that is Nothing or "" hides the field.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ActivityPlanType = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Plan-type option switches follow the same hook-only rule, each with its own key:
	''' ClassroomLesson, FirstPeriod, GroupLesson, IndividualLesson, Misc, SharedLesson and
	''' Undefined.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Last plan-type switch; like the others, it is visible by default.
	''' </summary>
	Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - Duration"

	''' <summary>
	''' Integer column, so the attribute carries no MaxLength.
	''' </summary>
	<VSEditor("tblActivityRate", "Duration")>
	Public ReadOnly Property ActivityRate_Duration As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			' Returning Nothing from an Integer property yields 0, so callers cannot tell a
			' missing linked rate from a stored duration of 0.
			If Parent Is Nothing Then Return Nothing
			Return Parent.Duration
		End Get
	End Property

	Public ReadOnly Property ActivityRate_Duration_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_Duration", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("Duration", "Duration")
		End Get
	End Property

	Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' Example: with no linked rate Duration is 0, so card mode hides the
						' field; a stored duration of 0 is hidden the same way.
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_Duration = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - BandTimeEquivType"

	''' <summary>
	''' Boolean column; design mode shows False.
	''' </summary>
	<VSEditor("tblActivityRate", "BandTimeEquivType")>
	Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			' Nothing converts to False here, so a missing linked rate reads the same as a cleared
			' flag.
			If Parent Is Nothing Then Return Nothing
			Return Parent.BandTimeEquivType
		End Get
	End Property

	Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_BandTimeEquivType", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
		End Get
	End Property

	''' <summary>
	''' Unlike the other fields, Notspecified yields True in every view mode, card mode included,
	''' because the inner Select holds only Case Else; a Boolean has no empty state to hide.
	''' </summary>
	Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ContactTimeEquiv"

	''' <summary>
	''' Single column with a design-mode sample of 1.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeEquiv")>
	Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			' Nothing converts to 0 for a Single, so a missing linked rate reads as zero.
			If Parent Is Nothing Then Return Nothing
			Return Parent.ContactTimeEquiv
		End Get
	End Property

	''' <summary>
	''' Without a hook the value uses the general format of the current culture; for example 1.5
	''' shows as "1.5" or "1,5" depending on culture, and a missing rate shows "0".
	''' </summary>
	Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
		Get
			Dim lLabel As String = ""
			If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", lLabel) = True Then Return lLabel
			Return String.Format("{0}", ActivityRate_ContactTimeEquiv)
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", lLabel) = True Then Return lLabel
			Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' The zero test is exact, so a tiny nonzero value such as 0.001 stays
						' visible in card mode.
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ContactTimeEquiv = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ContactTimeBand1Pupils"

	''' <summary>
	''' Integer column whose default label is "Pupil Number Band", not its column name.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
	Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			If Parent Is Nothing Then Return Nothing
			Return Parent.ContactTimeBand1Pupils
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", lLabel) = True Then Return lLabel
			' The language key is ContactTimeBand1Pupils, but the default text differs from it, so
			' users see "Pupil Number Band" unless the language table or hook says otherwise.
			Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' A pupil count of 0, including the 0 produced by a missing linked rate,
						' hides the field in card mode.
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "Activity Rate - ContactTimeBand1Duration"

	''' <summary>
	''' Single column for the band 1 duration, with a design-mode sample of 1.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
	Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Parent As LKActivityRateViewModel = ActivityRate_ActivityRateLK
			If Parent Is Nothing Then Return Nothing
			Return Parent.ContactTimeBand1Duration
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
		Get
			Dim lLabel As String = ""
			If UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", lLabel) = True Then Return lLabel
			' Formats with the current culture's general format, as ContactTimeEquiv_Formatted
			' does.
			Return String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
		Get
			Dim lLabel As String = ""
			If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", lLabel) = True Then Return lLabel
			' Default label text is "Band 1 Duration" under the ContactTimeBand1Duration key.
			Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' A band 1 duration of exactly 0 hides the field in card mode; any other
						' value, negative included, shows it.
						Case TortenixCoreEnums.ViewModeEnum.CardMode : If ActivityRate_ContactTimeBand1Duration = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#End Region

End Class
