' Exposes fields of a linked applicant record, reached through ProgressedFrom_TuitionApplicantLK,
' as read-only view-model properties for display. Most fields come as a group: a value getter, a
' label getter, a visibility getter and, for numeric fields, a formatted-text getter. Value
' getters return fixed sample values in design mode; otherwise they read the linked record through
' null propagation, so a missing link gives Nothing or a zero-like value. Label, format and
' visibility getters first ask a user-code hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and only fall back to built-in rules when that hook declines. The
' automatic visibility rules depend on the current ViewMode and on whether the value getter yields
' something, so changing a value getter also changes when its field is shown.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class TuitionApplicantViewModel
	Inherits PupilActivityViewModel


	''' <summary>
	''' The attribute pairs the property with a table name and a column name. The getter is
	''' read-only, so this view model only mirrors the linked record and never writes back to it.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "HireID")>
	Public ReadOnly Property ProgressedFrom_HireID As Guid?
		Get
			' In design mode a fixed Guid is returned instead of touching the linked record.
			' Because it is a non-null Guid?, the automatic visibility rule below treats the field
			' as present.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The ?. operator makes the result Nothing when no linked record is loaded, so a
			' missing link and an empty HireID look the same to callers.
			Return Me.ProgressedFrom_TuitionApplicantLK?.HireID
		End Get
	End Property
	''' <summary>
	''' Label getters resolve the caption shown beside the field.
	''' </summary>
	Public ReadOnly Property ProgressedFrom_HireID_Label As String
		Get
			Dim _ret As String = ""
			' The hook gets the first chance to supply the caption through _ret. The fallback runs
			' only when the hook returns False.
			If Me.UserGetLabelDsc("ProgressedFrom_HireID", _ret) = False Then
				' The language lookup is keyed by the column name, and the second argument is the
				' English text used when no translation exists.
				_ret = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			End If
			Return _ret
		End Get
	End Property
	''' <summary>
	''' Visibility getters give user code the final say, then apply the automatic rule.
	''' </summary>
	Public ReadOnly Property ProgressedFrom_HireID_Visible As Boolean
		Get

			' The hook result is checked in this order: Show and Hide override everything, and
			' Automatic defers to the mode and value rule. Any other enum value hides the field.
			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_HireID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' Search mode always shows the field so it can be used as a criterion. In any
					' other mode the field is shown only when a HireID exists, so a View screen
					' with no linked record hides it.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_HireID.HasValue, True, False)))

				' Unrecognised hook results hide the field rather than show it.
				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' MaxLength limits the editor for this text column to 500 characters.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
	Public ReadOnly Property ProgressedFrom_CurrentLevel As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
			' With no linked record this returns Nothing, not an empty string.
			Return Me.ProgressedFrom_TuitionApplicantLK?.CurrentLevel
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_CurrentLevel_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_CurrentLevel", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_CurrentLevel_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_CurrentLevel")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' VB's = operator treats Nothing and "" as equal for strings, so outside
					' Search mode the field is hidden both when the link is missing and when the
					' level text is empty.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_CurrentLevel = "", False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' Unlike its neighbours, this property is declared as a plain Guid, not Guid?, even though the
	''' value comes through the null-propagating ?. access.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Activity")>
	Public ReadOnly Property ProgressedFrom_Activity As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.Activity
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Activity_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Activity", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Activity", "Activity")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Activity_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Activity")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' This inner Select has only a Case Else, so under Automatic the field is
					' visible in every view mode, whether or not a value exists.
					Select Case Me.ViewMode


						Case Else
							Return True

					End Select


				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "TeacherID")>
	Public ReadOnly Property ProgressedFrom_TeacherID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.TeacherID
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_TeacherID_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_TeacherID", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_TeacherID_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TeacherID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' Same rule as HireID: always shown in Search, otherwise only when a teacher
					' Guid is present.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_TeacherID.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Subject")>
	Public ReadOnly Property ProgressedFrom_Subject As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.Subject
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Subject_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Subject", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Subject_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Subject")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Subject.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "ActivityRate")>
	Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.ActivityRate
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_ActivityRate", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ActivityRate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_ActivityRate.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "VATCode")>
	Public ReadOnly Property ProgressedFrom_VATCode As Guid?
		Get
			' Same design-mode placeholder as the other Guid? fields, which keeps VATCode visible
			' in the designer.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.VATCode
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_VATCode_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_VATCode", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_VATCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_VATCode.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "VATRate")>
	Public ReadOnly Property ProgressedFrom_VATRate As Single
		Get
			' The design-mode placeholder of 1 is non-zero, so the automatic visibility rule shows
			' the field in the designer.
			If Bootstrapper.IsDesignMode Then Return 1
			' CSng converts the nullable result of ?. into a plain Single for binding and
			' formatting.
			Return CSng(Me.ProgressedFrom_TuitionApplicantLK?.VATRate)
		End Get
	End Property
	''' <summary>
	''' Formatted getters give the text shown for numeric fields. A hook may replace the default
	''' formatting entirely.
	''' </summary>
	Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
		Get
			Dim str As String = ""
			If Me.UserGetFormattedValue("ProgressedFrom_VATRate", str) = False Then
				' The default uses Single's standard string conversion with no format specifier.
				' For example, a rate of 17.5 displays as "17.5".
				str = $"{Me.ProgressedFrom_VATRate}"
			End If
			Return str
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_VATRate_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_VATRate", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_VATRate_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_VATRate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' For a Single, Nothing means 0, so a stored rate of 0 hides the field outside
					' Search mode. A rate of 20 makes the comparison False and shows it.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_VATRate = Nothing, False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Fee")>
	Public ReadOnly Property ProgressedFrom_Fee As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1D
			' CDec turns the nullable fee into a plain Decimal. The formatted and visibility
			' getters below work on this converted value.
			Return CDec(Me.ProgressedFrom_TuitionApplicantLK?.Fee)
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Fee_Formatted As String
		Get
			Dim str As String = ""
			If Me.UserGetFormattedValue("ProgressedFrom_Fee", str) = False Then
				' The "c" specifier formats as currency under the current culture. For example,
				' 1250.5 shows with the culture's symbol, group separator and two decimals.
				str = $"{Me.ProgressedFrom_Fee:c}"
			End If
			Return str
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Fee_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Fee", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Fee", "Fee")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Fee_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Fee")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' As with VATRate, comparing a Decimal with Nothing tests for 0. A zero fee is
					' hidden in non-Search modes, and any non-zero fee is shown.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Fee = Nothing, False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' Bursary1 holds a Guid reference, and its monetary amount is exposed separately as
	''' Bursary1Amt.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Bursary1")>
	Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.Bursary1
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Bursary1", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Bursary1.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Bursary1Amt")>
	Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1D
			Return CDec(Me.ProgressedFrom_TuitionApplicantLK?.Bursary1Amt)
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
		Get
			Dim str As String = ""
			If Me.UserGetFormattedValue("ProgressedFrom_Bursary1Amt", str) = False Then
				' Currency format as for Fee, unless the hook supplied text.
				str = $"{Me.ProgressedFrom_Bursary1Amt:c}"
			End If
			Return str
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Bursary1Amt", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' A zero bursary amount hides the field outside Search mode, even when
					' Bursary1 itself is set and visible.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Bursary1Amt = Nothing, False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Bursary2")>
	Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Null propagation yields Nothing when the link is absent, which hides Bursary2 in
			' non-Search modes.
			Return Me.ProgressedFrom_TuitionApplicantLK?.Bursary2
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Bursary2", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary2")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' Shown in Search mode, otherwise only when a second bursary Guid exists.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Bursary2.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Bursary2Amt")>
	Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1D
			Return CDec(Me.ProgressedFrom_TuitionApplicantLK?.Bursary2Amt)
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
		Get
			Dim str As String = ""
			If Me.UserGetFormattedValue("ProgressedFrom_Bursary2Amt", str) = False Then
				str = $"{Me.ProgressedFrom_Bursary2Amt:c}"
			End If
			Return str
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Bursary2Amt", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Bursary2Amt = Nothing, False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' Remission follows the same pattern as the bursaries: a Guid reference here and a Decimal
	''' amount in RemissionAmt.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Remission")>
	Public ReadOnly Property ProgressedFrom_Remission As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.ProgressedFrom_TuitionApplicantLK?.Remission
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Remission_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Remission", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Remission", "Remission")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Remission")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_Remission.HasValue, True, False)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "RemissionAmt")>
	Public ReadOnly Property ProgressedFrom_RemissionAmt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1D
			Return CDec(Me.ProgressedFrom_TuitionApplicantLK?.RemissionAmt)
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
		Get
			Dim str As String = ""
			If Me.UserGetFormattedValue("ProgressedFrom_RemissionAmt", str) = False Then
				' Currency text for the remission amount, using the current culture.
				str = $"{Me.ProgressedFrom_RemissionAmt:c}"
			End If
			Return str
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_RemissionAmt", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_RemissionAmt")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' Zero remission is hidden outside Search mode, and non-zero is shown.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search,
					   True,
					   If(Me.ProgressedFrom_RemissionAmt = Nothing, False, True)))

				Case Else
					Return False
			End Select

		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Subsidy")>
	Public ReadOnly Property ProgressedFrom_Subsidy As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returns Nothing when no linked record is loaded.
			Return Me.ProgressedFrom_TuitionApplicantLK?.Subsidy
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Subsidy_Label As String
		Get
			Dim _ret As String = ""
			If Me.UserGetLabelDsc("ProgressedFrom_Subsidy", _ret) = False Then
				_ret = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
			End If
			Return _ret
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Subsidy_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Subsidy")

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

					' This rule is inverted compared with the other fields. Only View mode depends
					' on the value, where a Subsidy Guid must exist. Every other mode, Search
					' included, always shows the field.
					Return (If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View,
					   If(Me.ProgressedFrom_Subsidy.HasValue, True, False),
					   True))

				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' The subsidy amount is the last field here and follows the same value pattern as the other
	''' Decimal amounts.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "SubsidyAmt")>
	Public ReadOnly Property ProgressedFrom_SubsidyAmt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1D
			' With no linked record, CDec converts the result of ?. to a plain Decimal for
			' callers.
			Return CDec(Me.ProgressedFrom_TuitionApplicantLK?.SubsidyAmt)
		End Get
	End Property

End Class
