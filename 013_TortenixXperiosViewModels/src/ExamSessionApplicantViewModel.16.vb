' Exposes fields of the object returned by PupilID_PupilLK as read-only view-model properties,
' grouped per field into a value, a display label, for dates a formatted text, and usually a
' visibility flag. Each value getter returns a fixed placeholder in design mode and otherwise
' reads the matching member of PupilID_PupilLK, falling back to False or Nothing when that returns
' Nothing. Label, formatted-text and visibility getters each let a user hook (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) decide first and apply a built-in default only
' when the hook does not. Formatted and visibility getters call the value property again, so no
' value is cached here and every read goes back through PupilID_PupilLK.
Imports Tortenix.Xperios.Core

Partial Public Class ExamSessionApplicantViewModel

#Region "PupilID - Contact2IncludeInCorrespondence"


	''' <summary>
	''' The attribute ties this property to table tblPupil and column
	''' Contact2IncludeInCorrespondence. The getter keeps no copy of its own, so each read reflects
	''' whatever PupilID_PupilLK currently returns.
	''' </summary>
	<VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
		Get
			' Design mode returns a constant without touching PupilID_PupilLK, so design-time
			' rendering does not depend on any loaded data.
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' Holding PupilID_PupilLK in a local means the null test and the member read use
				' the same object, and the lookup runs once per read.
				Dim l = PupilID_PupilLK
				' With no linked object the Boolean falls back to False, which a caller cannot
				' tell apart from a stored False.
				If l Is Nothing Then Return False
				Return l.Contact2IncludeInCorrespondence

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
		Get
			Dim desc As String = ""
			' UserGetLabelDsc is given the full property key. When it returns True, whatever desc
			' holds afterwards is returned as is, even an empty string, and the language lookup is
			' skipped.
			If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", desc) Then Return desc
			' The language key drops the PupilID_ prefix and equals the column name. Any other
			' property that asks for "Contact2IncludeInCorrespondence" is therefore looked up
			' under the same key.
			Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
		Get
			' UserCodeCheckVisibility has the final say when it answers Hide or Show. The built-in
			' rule below applies only to Notspecified.
			Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' For Boolean fields, Notspecified leaves the field visible in every view mode,
				' because a checkbox always has a value to show.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			' Reached only when UserCodeCheckVisibility returns a value other than the three
			' handled members. Such a value hides the field.
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - MatureStudent"


	''' <summary>
	''' Same pattern as the previous region: tblPupil column MatureStudent, with False in design
	''' mode or when PupilID_PupilLK gives Nothing.
	''' </summary>
	<VSEditor("tblPupil", "MatureStudent")>
	Public ReadOnly Property PupilID_MatureStudent As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.MatureStudent

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Label As String
		Get
			Dim desc As String = ""
			' An override from UserGetLabelDsc replaces the caption entirely. Otherwise the
			' caption comes from the language key "MatureStudent" with "Mature Student" passed as
			' the default text.
			If UserGetLabelDsc("PupilID_MatureStudent", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
		Get
			' Visibility follows the Boolean rule: Hide gives False, Show gives True, Notspecified
			' gives True whatever the view mode.
			Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - Pronouns"


	''' <summary>
	''' MaxLength:=30 in the attribute is the only length information here. The getter returns the
	''' stored string unchanged, without trimming or cutting it.
	''' </summary>
	<VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
	Public ReadOnly Property PupilID_Pronouns As String
		Get
			If Bootstrapper.IsDesignMode Then
				' The design placeholder is non-empty, so the Edit-mode emptiness test in
				' PupilID_Pronouns_Visible keeps the field visible at design time.
				Return "(Pronouns Value)"
			Else
				Dim l = PupilID_PupilLK
				' For text fields a missing linked object gives Nothing rather than "".
				If l Is Nothing Then Return Nothing
				Return l.Pronouns

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Pronouns_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_Pronouns", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
		End Get
	End Property

	Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Pronouns")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Text fields in the Notspecified case depend on ViewMode. In Edit they are
					' hidden when they hold no text, and in every other mode they are shown.
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' VB's = treats Nothing as equal to "", so both a missing linked
							' object and an empty stored value hide the field in Edit. A stored "
							' " (one space) is not equal to "" and keeps the field visible.
							If PupilID_Pronouns = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - GenderSelfIdentify"


	''' <summary>
	''' Same 30-character attribute limit and the same text-field rules as Pronouns, bound to column
	''' GenderSelfIdentify.
	''' </summary>
	<VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
	Public ReadOnly Property PupilID_GenderSelfIdentify As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(GenderSelfIdentify Value)"
			Else
				Dim l = PupilID_PupilLK
				' Nothing here reaches the label and visibility getters as well, since they read
				' this property rather than the column.
				If l Is Nothing Then Return Nothing
				Return l.GenderSelfIdentify

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_GenderSelfIdentify", desc) Then Return desc
			' The default text passed to the language lookup splits the key into words. The lookup
			' key stays the column name.
			Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' This comparison re-runs PupilID_GenderSelfIdentify, and with it
							' PupilID_PupilLK, so each visibility check costs one more lookup.
							If PupilID_GenderSelfIdentify = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - EthnicitySelfIdentify"


	''' <summary>
	''' Bound to column EthnicitySelfIdentify with a 30-character attribute limit. The value, label
	''' and visibility rules match the other self-identify text fields.
	''' </summary>
	<VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
	Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(EthnicitySelfIdentify Value)"
			Else
				Dim l = PupilID_PupilLK
				' No linked object gives Nothing, which the Edit-mode test below treats as empty.
				If l Is Nothing Then Return Nothing
				Return l.EthnicitySelfIdentify

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' Example: with the column stored as "", the field is hidden in Edit
							' but still shown in any non-Edit mode. With "Not stated" it is shown
							' in both.
							If PupilID_EthnicitySelfIdentify = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - FSM"


	''' <summary>
	''' Boolean column FSM of tblPupil. Design mode and a missing linked object both give False.
	''' </summary>
	<VSEditor("tblPupil", "FSM")>
	Public ReadOnly Property PupilID_FSM As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.FSM

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_FSM", desc) Then Return desc
			' Key and default text are the same abbreviation, so the default caption passed here
			' is not expanded into words.
			Return XperiosLanguage.GetLanguageString("FSM", "FSM")
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Visible As Boolean
		Get
			' Hide gives False and Show gives True. Notspecified keeps this Boolean visible in any
			' view mode.
			Select Case UserCodeCheckVisibility("PupilID_FSM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - PupilPremium"


	''' <summary>
	''' Boolean column PupilPremium, with the same False fallbacks as the other flags in this file.
	''' </summary>
	<VSEditor("tblPupil", "PupilPremium")>
	Public ReadOnly Property PupilID_PupilPremium As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.PupilPremium

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_PupilPremium", desc) Then Return desc
			' A user label from UserGetLabelDsc wins. Otherwise the key "PupilPremium" is passed
			' with "Pupil Premium" as the default.
			Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
		Get
			' Same three-way visibility rule as the other Boolean fields. A value outside Hide,
			' Show and Notspecified reaches the final Return False.
			Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate1"


	''' <summary>
	''' Nullable date column ConsentDate1. Nothing means no date, and the Formatted and Visible
	''' properties both test for it.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate1")>
	Public ReadOnly Property PupilID_ConsentDate1 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				' DateValue turns the literal into a fixed placeholder date, so the Formatted and
				' Visible properties also have a value to work with in design mode.
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				' Returning Nothing from a Date? getter yields an empty nullable, so HasValue is
				' False and the formatted text becomes "".
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate1

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			' UserGetFormattedValue gets the first say over the display text. When it returns True
			' its output is used without looking at the date at all.
			If UserGetFormattedValue("PupilID_ConsentDate1", bUserFormatted) Then Return bUserFormatted
			' The date is formatted with the UI culture rather than CurrentCulture, so month
			' abbreviations follow the interface language. For example, 5 March 2021 under an
			' English UI culture gives "05-Mar-21". The two-digit year makes 1921 and 2021 look
			' alike.
			If PupilID_ConsentDate1.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate1", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' For a nullable date, Is Nothing is True exactly when the date has no
							' value. In Edit mode an unset consent date is hidden, and any set
							' date keeps it visible.
							If PupilID_ConsentDate1 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate2"


	''' <summary>
	''' Consent dates 2 to 6 repeat the ConsentDate1 pattern, each with its own column, hook key and
	''' language key. A change to the format or visibility rule has to be repeated in each of these
	''' regions.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate2")>
	Public ReadOnly Property PupilID_ConsentDate2 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate2

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate2", bUserFormatted) Then Return bUserFormatted
			' Example: an unset ConsentDate2 skips String.Format and returns "". A value of 31
			' December 1999 under an English UI culture gives "31-Dec-99".
			If PupilID_ConsentDate2.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate2", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' Only the combination of Edit mode and no date hides this field when
							' the hook answers Notspecified.
							If PupilID_ConsentDate2 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate3"


	''' <summary>
	''' Column ConsentDate3. Design mode gives the placeholder date, and a missing linked object
	''' gives an empty Date?.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate3")>
	Public ReadOnly Property PupilID_ConsentDate3 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate3

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate3", bUserFormatted) Then Return bUserFormatted
			' PupilID_ConsentDate3 is read twice here, once for HasValue and once as the format
			' argument, so PupilID_PupilLK is consulted twice per formatted text.
			If PupilID_ConsentDate3.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate3", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' Hidden only in Edit mode with no date. View modes other than Edit
							' show the field even when it is empty, and its formatted text is then
							' "".
							If PupilID_ConsentDate3 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate4"


	''' <summary>
	''' Column ConsentDate4, following the same value, formatting, label and visibility rules as the
	''' other consent dates.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate4")>
	Public ReadOnly Property PupilID_ConsentDate4 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate4

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			' The hook key "PupilID_ConsentDate4" must match the string used for this field in
			' UserGetFormattedValue, or the override is not applied.
			If UserGetFormattedValue("PupilID_ConsentDate4", bUserFormatted) Then Return bUserFormatted
			If PupilID_ConsentDate4.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate4", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							If PupilID_ConsentDate4 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate5"


	''' <summary>
	''' Column ConsentDate5. When there is no linked object, the Formatted getter sees Nothing and
	''' returns "".
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate5")>
	Public ReadOnly Property PupilID_ConsentDate5 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate5

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate5", bUserFormatted) Then Return bUserFormatted
			If PupilID_ConsentDate5.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate5", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							' Same Edit-mode rule as the other consent dates: no value in Edit
							' mode means not visible.
							If PupilID_ConsentDate5 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentDate6"


	''' <summary>
	''' Column ConsentDate6, the last of the six consent-date regions, with identical rules.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate6")>
	Public ReadOnly Property PupilID_ConsentDate6 As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return DateValue("01-Jan-2000")
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return Nothing
				Return l.ConsentDate6

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
		Get
			Dim bUserFormatted As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate6", bUserFormatted) Then Return bUserFormatted
			' The "{0:dd-MMM-yy}" pattern is the same in all six date regions, so any change to it
			' should be made in every one of them.
			If PupilID_ConsentDate6.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
			Return ""
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate6", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Edit
							If PupilID_ConsentDate6 Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven1"


	''' <summary>
	''' Boolean column ConsentGiven1. The six ConsentGiven regions are independent flags and are not
	''' linked in code to the matching ConsentDate properties.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven1")>
	Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				' A stored False and a missing linked object both come out as False.
				Return l.ConsentGiven1

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven1_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven1", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
		Get
			' Boolean visibility rule again: only a Hide answer or an unhandled value hides the
			' field.
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven2"


	''' <summary>
	''' Column ConsentGiven2, with the same False fallbacks and Boolean visibility rule.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven2")>
	Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.ConsentGiven2

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven2_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven2", desc) Then Return desc
			' The default caption passed is the key split into words with the number kept.
			Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven3"


	''' <summary>
	''' Column ConsentGiven3, read through PupilID_PupilLK like every other value in this file.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven3")>
	Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.ConsentGiven3

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven3_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven3", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven4"


	''' <summary>
	''' Column ConsentGiven4. Design mode returns False, so a designer shows an unchecked state.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven4")>
	Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.ConsentGiven4

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven4_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven4", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven5"


	''' <summary>
	''' Column ConsentGiven5, following the same value, label and visibility pattern as the other
	''' ConsentGiven flags.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven5")>
	Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.ConsentGiven5

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven5_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven5", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - ConsentGiven6"


	''' <summary>
	''' Column ConsentGiven6, the last Boolean flag, read the same way as the others.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven6")>
	Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim l = PupilID_PupilLK
				If l Is Nothing Then Return False
				Return l.ConsentGiven6

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven6_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven6", desc) Then Return desc
			Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m = ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region "PupilID - DoctorsName"


	''' <summary>
	''' Text column DoctorsName with a 256-character attribute limit, larger than the 30 used for
	''' the self-identify texts. This region defines a value and a label only.
	''' </summary>
	<VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
	Public ReadOnly Property PupilID_DoctorsName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DoctorsName Value)"
			Else
				Dim l = PupilID_PupilLK
				' No linked object gives Nothing, and the getter passes the stored name through
				' unchanged.
				If l Is Nothing Then Return Nothing
				Return l.DoctorsName

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DoctorsName_Label As String
		Get
			Dim desc As String = ""
			If UserGetLabelDsc("PupilID_DoctorsName", desc) Then Return desc
			' As with every label in this file, the language key equals the column name given in
			' the attribute.
			Return XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
		End Get
	End Property

#End Region


End Class
