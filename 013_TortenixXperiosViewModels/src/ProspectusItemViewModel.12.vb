' Exposes fields of two activity-rate lookup objects, ActivityRate3_ActivityRateLK and
' ActivityRate4_ActivityRateLK, as read-only properties that a view can bind to on the prospectus
' item view model. Each field follows one pattern: a value property returns a fixed placeholder in
' design mode and otherwise reads the lookup through a null-conditional access, and companion
' _Label, _Visible and, for some fields, _Formatted properties derive display data from it. The
' companions first ask per-property hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility), keyed by the exact prefixed property-name string, and use built-in
' behaviour only when the hook declines. In View mode, visibility of the numeric and code fields
' also depends on the value, so a zero or empty value hides its field.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModel
	Inherits ListModifyItemBaseViewModel
	Implements IDragAndDropCollectionViewModel

	''' <summary>
	''' Ties the property to the ContactTimeEquiv column of tblActivityRate; the property name
	''' string used by the companion hooks below must match this property's name exactly, or user
	''' rules will not apply.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeEquiv")>
	Public ReadOnly Property ActivityRate3_ContactTimeEquiv As Single
		Get
			' Design surfaces get a non-zero placeholder so there is a value to display without a
			' loaded lookup.
			If Bootstrapper.IsDesignMode Then Return 1
			' The value is read from the lookup on every get; there is no backing field, so it
			' reflects whatever the lookup currently holds.
			Return ActivityRate3_ActivityRateLK?.ContactTimeEquiv
		End Get
	End Property
	''' <summary>
	''' Text form of the value: a UserGetFormattedValue hook may supply it, otherwise the Single is
	''' interpolated with the current culture's default formatting, e.g. 1.5 gives "1.5" under an
	''' English culture or "1,5" under a comma-decimal culture.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeEquiv_Formatted As String
		Get
			Dim lsOutput = ""
			' The hook's text is used only when it returns True; in that case whatever the hook
			' left in lsOutput is returned unchanged.
			If UserGetFormattedValue("ActivityRate3_ContactTimeEquiv", lsOutput) = False Then
				lsOutput = $"{ActivityRate3_ContactTimeEquiv}"
			End If
			Return lsOutput
		End Get
	End Property
	''' <summary>
	''' Label order: a user-defined label for the prefixed property name first, then the language
	''' string keyed by the unprefixed field name, with an English default if no translation exists.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeEquiv_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_ContactTimeEquiv", lsLabel) = False Then
				' The language key drops the ActivityRate3_ prefix, so rate slots that use the
				' same field key share one translation.
				lsLabel = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Visibility is decided in tiers: an explicit Hide or Show from UserCodeCheckVisibility wins
	''' outright, Notspecified falls through to a ViewMode rule, and any other enum value hides the
	''' field.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeEquiv_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_ContactTimeEquiv")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' In View mode a Single compared with Nothing is compared with 0, so
							' an equivalent of 0 is hidden while 0.5 is shown; in any other mode
							' the field stays visible regardless of value.
							Return If(ActivityRate3_ContactTimeEquiv = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Integer column; unlike the Single fields beside it, this one has no _Formatted companion
	''' here.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Pupils As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.ContactTimeBand1Pupils
		End Get
	End Property
	''' <summary>
	''' Default caption "Pupil Number Band" comes from the language key ContactTimeBand1Pupils
	''' unless a user label overrides it.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Pupils_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_ContactTimeBand1Pupils", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
			End If
			Return lsLabel
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Pupils_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_ContactTimeBand1Pupils")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' Same zero test as the Single fields: a pupil count of 0 hides the
							' field in View mode, 12 shows it.
							Return If(ActivityRate3_ContactTimeBand1Pupils = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Band 1 duration, read from the same lookup and following the Single pattern of
	''' ContactTimeEquiv.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Duration As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.ContactTimeBand1Duration
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Duration_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_ContactTimeBand1Duration", lsOutput) = False Then
				' Culture-default interpolation, e.g. 45 gives "45" and 1.25 gives "1.25" under an
				' English culture.
				lsOutput = $"{ActivityRate3_ContactTimeBand1Duration}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Duration_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_ContactTimeBand1Duration", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Hook result first, then ViewMode; only View mode applies the value test.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeBand1Duration_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_ContactTimeBand1Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' A duration of 0 hides the field in View mode; a value such as 30
							' shows it.
							Return If(ActivityRate3_ContactTimeBand1Duration = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Band 2 duration, same pattern as band 1 but with its own hook keys and language key.
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
	Public ReadOnly Property ActivityRate3_ContactTimeBand2Duration As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.ContactTimeBand2Duration
		End Get
	End Property
	''' <summary>
	''' Falls back to plain interpolation when no hook supplies text for
	''' ActivityRate3_ContactTimeBand2Duration.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeBand2Duration_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_ContactTimeBand2Duration", lsOutput) = False Then
				lsOutput = $"{ActivityRate3_ContactTimeBand2Duration}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_ContactTimeBand2Duration_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_ContactTimeBand2Duration", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Visibility is resolved independently of band 1, so band 2 can be shown while band 1 is
	''' hidden and vice versa.
	''' </summary>
	Public ReadOnly Property ActivityRate3_ContactTimeBand2Duration_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_ContactTimeBand2Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' Zero test again: 0 hides in View mode, any non-zero duration shows.
							Return If(ActivityRate3_ContactTimeBand2Duration = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Boolean flag fields carry only _Label and _Visible companions; their design-mode placeholder
	''' is False.
	''' </summary>
	<VSEditor("tblActivityRate", "OfferInstallments")>
	Public ReadOnly Property ActivityRate3_OfferInstallments As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return ActivityRate3_ActivityRateLK?.OfferInstallments
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_OfferInstallments_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_OfferInstallments", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Boolean flags get no value test in the fallback, unlike the numeric and code fields.
	''' </summary>
	Public ReadOnly Property ActivityRate3_OfferInstallments_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_OfferInstallments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The ViewMode switch has only Case Else, so with no user rule the flag is
					' shown in every mode, including View mode when its value is False.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Single-character code field; MaxLength:=1 on the attribute matches the one-letter codes
	''' translated by the _Formatted property.
	''' </summary>
	<VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
	Public ReadOnly Property ActivityRate3_FreePeriods As String
		Get
			' The placeholder "A" is a recognised code, so unless a hook supplies text the
			' formatted value reads "Academic Year" at design time.
			If Bootstrapper.IsDesignMode Then Return "A"
			Return ActivityRate3_ActivityRateLK?.FreePeriods
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_FreePeriods_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_FreePeriods", lsOutput) = False Then
				' With no hook text, a Nothing code yields an empty string before any code
				' matching is attempted.
				If ActivityRate3_FreePeriods Is Nothing Then
					Return ""
				Else
					' Codes map to fixed English captions rather than XperiosLanguage strings; for
					' example a stored "T" displays as "Term" and "N" as "None".
					Select Case ActivityRate3_FreePeriods
						Case "A"
							Return "Academic Year"
						Case "N"
							Return "None"
						Case "T"
							Return "Term"
						Case "Y"
							Return "Year"
						' Any other code, such as "X", displays as blank rather than raising.
						Case Else
							Return ""
					End Select
				End If

			End If
			' Reached only when the hook returned True, because each fallback branch above returns
			' directly.
			Return lsOutput
		End Get
	End Property
	''' <summary>
	''' Label for the whole choice field; the individual options have no label properties here, only
	''' visibility.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_FreePeriods", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Field-level visibility; the per-option properties below control the individual choices
	''' separately.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_FreePeriods")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' VB string equality treats Nothing as equal to "", so both a missing
							' and an empty code hide the field in View mode.
							Return If(ActivityRate3_FreePeriods = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Visibility of the Academic Year option; per-option properties ignore ViewMode and the
	''' field's value, so with no user rule the option is shown.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_AcademicYear_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_FreePeriods_AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Notspecified shows the option in every mode, unlike the field-level rule
					' above.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Visibility of the None option, resolved by its own hook key ActivityRate3_FreePeriods_None.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_None_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_FreePeriods_None")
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
	''' Visibility of the Term option; hiding it leaves the other options unaffected.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_Term_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_FreePeriods_Term")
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
	''' Visibility of the Year option, same rule as the other options.
	''' </summary>
	Public ReadOnly Property ActivityRate3_FreePeriods_Year_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_FreePeriods_Year")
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
	''' Boolean flag read from the lookup, with False as the design placeholder.
	''' </summary>
	<VSEditor("tblActivityRate", "OfferTermBreakStart")>
	Public ReadOnly Property ActivityRate3_OfferTermBreakStart As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return ActivityRate3_ActivityRateLK?.OfferTermBreakStart
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_OfferTermBreakStart_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_OfferTermBreakStart", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Same flag visibility rule: Hide and Show from the hook win, otherwise shown in every mode.
	''' </summary>
	Public ReadOnly Property ActivityRate3_OfferTermBreakStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_OfferTermBreakStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Boolean flag from the same lookup; it has no formatted text, only label and visibility.
	''' </summary>
	<VSEditor("tblActivityRate", "OfferDelivery")>
	Public ReadOnly Property ActivityRate3_OfferDelivery As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return ActivityRate3_ActivityRateLK?.OfferDelivery
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_OfferDelivery_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_OfferDelivery", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Shown whenever no user rule hides it, whatever the flag's value.
	''' </summary>
	Public ReadOnly Property ActivityRate3_OfferDelivery_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_OfferDelivery")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Boolean flag, design placeholder False, following the same pattern as the other flags.
	''' </summary>
	<VSEditor("tblActivityRate", "RequestDeposit")>
	Public ReadOnly Property ActivityRate3_RequestDeposit As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return ActivityRate3_ActivityRateLK?.RequestDeposit
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_RequestDeposit_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_RequestDeposit", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Flag visibility rule again; a False deposit setting is still shown in View mode.
	''' </summary>
	Public ReadOnly Property ActivityRate3_RequestDeposit_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_RequestDeposit")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Discount value; the _Formatted property's P2 format multiplies by 100, so the value is
	''' displayed as a fraction of 1.
	''' </summary>
	<VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInCentreTuition As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.DiscountIfPupilInCentreTuition
		End Get
	End Property
	''' <summary>
	''' Hook text first, otherwise the value rendered as a percentage.
	''' </summary>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInCentreTuition_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_DiscountIfPupilInCentreTuition", lsOutput) = False Then
				' P2 multiplies by 100 and keeps two decimals in the current culture, e.g. 0.125
				' becomes "12.50 %" or "12.50%" depending on culture, and the design placeholder 1
				' becomes 100.00 %.
				lsOutput = $"{ActivityRate3_DiscountIfPupilInCentreTuition:P2}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInCentreTuition_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_DiscountIfPupilInCentreTuition", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Visibility follows the Single rule, so a zero discount is hidden in View mode.
	''' </summary>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInCentreTuition_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_DiscountIfPupilInCentreTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' A discount of 0 hides the field in View mode; 0.05, shown as 5.00 %,
							' keeps it visible.
							Return If(ActivityRate3_DiscountIfPupilInCentreTuition = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Discount value for a second tuition case, same Single and percentage pattern as the one
	''' above.
	''' </summary>
	<VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInDirectSchoolTuition As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInDirectSchoolTuition_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_DiscountIfPupilInDirectSchoolTuition", lsOutput) = False Then
				' Percentage rendering, e.g. 0.1 gives 10.00 % with the culture's symbol
				' placement.
				lsOutput = $"{ActivityRate3_DiscountIfPupilInDirectSchoolTuition:P2}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInDirectSchoolTuition_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_DiscountIfPupilInDirectSchoolTuition", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Resolved with its own hook key, independent of the other discount fields.
	''' </summary>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInDirectSchoolTuition_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_DiscountIfPupilInDirectSchoolTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							Return If(ActivityRate3_DiscountIfPupilInDirectSchoolTuition = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Discount value for a third tuition case, same pattern again.
	''' </summary>
	<VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInIndirectSchoolTuition As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_DiscountIfPupilInIndirectSchoolTuition", lsOutput) = False Then
				' P2 rendering as above; 0.075 gives 7.50 %.
				lsOutput = $"{ActivityRate3_DiscountIfPupilInIndirectSchoolTuition:P2}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInIndirectSchoolTuition_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_DiscountIfPupilInIndirectSchoolTuition", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Zero hides the field in View mode, any non-zero discount shows it.
	''' </summary>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInIndirectSchoolTuition_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_DiscountIfPupilInIndirectSchoolTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							Return If(ActivityRate3_DiscountIfPupilInIndirectSchoolTuition = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Group discount, same Single and percentage pattern.
	''' </summary>
	<VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInGroup As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ActivityRate3_ActivityRateLK?.DiscountIfPupilInGroup
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInGroup_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_DiscountIfPupilInGroup", lsOutput) = False Then
				' P2 rendering, e.g. 0.2 gives 20.00 %.
				lsOutput = $"{ActivityRate3_DiscountIfPupilInGroup:P2}"
			End If
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInGroup_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_DiscountIfPupilInGroup", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Same tiered visibility with the zero test in View mode.
	''' </summary>
	Public ReadOnly Property ActivityRate3_DiscountIfPupilInGroup_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_DiscountIfPupilInGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							Return If(ActivityRate3_DiscountIfPupilInGroup = Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' One-letter billing code limited by MaxLength:=1, translated by the _Formatted property like
	''' FreePeriods.
	''' </summary>
	<VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
	Public ReadOnly Property ActivityRate3_BillingMethod As String
		Get
			' The placeholder "D" is recognised, so the designer shows "Diary" unless a hook
			' supplies text.
			If Bootstrapper.IsDesignMode Then Return "D"
			Return ActivityRate3_ActivityRateLK?.BillingMethod
		End Get
	End Property
	''' <summary>
	''' Hook text first; otherwise Nothing gives "", "D" gives "Diary", "S" gives "Schedule", and
	''' anything else gives "".
	''' </summary>
	Public ReadOnly Property ActivityRate3_BillingMethod_Formatted As String
		Get
			Dim lsOutput = ""
			If UserGetFormattedValue("ActivityRate3_BillingMethod", lsOutput) = False Then
				If ActivityRate3_BillingMethod Is Nothing Then
					Return ""
				Else
					Select Case ActivityRate3_BillingMethod
						Case "D"
							Return "Diary"
						Case "S"
							Return "Schedule"
						' An unrecognised code such as "M" displays blank rather than raising.
						Case Else
							Return ""
					End Select
				End If

			End If
			' Reached only when the hook supplied text, because each fallback branch returns
			' directly.
			Return lsOutput
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_BillingMethod_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_BillingMethod", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
			End If
			Return lsLabel
		End Get
	End Property
	''' <summary>
	''' Field-level visibility for the billing code; each option has its own property below.
	''' </summary>
	Public ReadOnly Property ActivityRate3_BillingMethod_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_BillingMethod")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModes.View_Mode
							' Nothing and "" compare equal here, so a missing or empty billing
							' code hides the field in View mode.
							Return If(ActivityRate3_BillingMethod = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Visibility of the Diary option, independent of ViewMode and of the stored code.
	''' </summary>
	Public ReadOnly Property ActivityRate3_BillingMethod_Diary_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_BillingMethod_Diary")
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
	''' Visibility of the Schedule option; with no user rule it is shown in every mode.
	''' </summary>
	Public ReadOnly Property ActivityRate3_BillingMethod_Schedule_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_BillingMethod_Schedule")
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
	''' The Archive item is exposed through a label and visibility only; the shared language key
	''' "Archive" supplies the default caption.
	''' </summary>
	Public ReadOnly Property ActivityRate3_Archive_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate3_Archive", lsLabel) = False Then
				lsLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return lsLabel
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_Archive_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate3_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Like the Boolean flags, the Notspecified case has only Case Else, so the
					' item is shown in every mode.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Reads from the second rate slot, ActivityRate4_ActivityRateLK, rather than the ActivityRate3
	''' lookup, with a 500-character limit declared on the attribute.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
	Public ReadOnly Property ActivityRate4_ActivityRateDsc As String
		Get
			' The placeholder text names the field so a designer shows which value is bound.
			If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
			Return ActivityRate4_ActivityRateLK?.ActivityRateDsc
		End Get
	End Property
	Public ReadOnly Property ActivityRate4_ActivityRateDsc_Label As String
		Get
			Dim lsLabel = ""
			If UserGetLabelDsc("ActivityRate4_ActivityRateDsc", lsLabel) = False Then
				' The key ActivityRateDsc defaults to "Activity Rate", so the description is
				' captioned as the rate itself unless a user label overrides it.
				lsLabel = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
			End If
			Return lsLabel
		End Get
	End Property
End Class
