Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

	''' <summary>
	''' Each tblGroup column on the linked group has three parts: a value property read through
	''' GroupID_GroupLK, a _Label property and a _Visible property. All three use the same
	''' "GroupID_" name as their user-code key, so keep the names in step when adding a column.
	''' </summary>
	<VSEditor("tblGroup", "ActivityRate")> Public ReadOnly Property GroupID_ActivityRate As Guid?
		Get
			' Design mode returns a fixed sample so the designer can render the field without a
			' loaded group. The sample must stay a valid value of the property's type.
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' If GroupID_GroupLK is Nothing, ?. yields a null Guid?, and that null is what the
			' summary-view test below checks for.
			Return Me.GroupID_GroupLK?.ActivityRate

		End Get
	End Property

	Public ReadOnly Property GroupID_ActivityRate_Label As String
		Get
			Dim Output As String = ""
			' Output starts as "" because it is read back after UserGetLabelDsc. It is used as is
			' only when the call returns True. Otherwise the language key is the property name
			' without the "GroupID_" prefix. For example, GroupID_ActivityRate looks up
			' "ActivityRate" with "Activity Rate" as the default text.
			If UserGetLabelDsc("GroupID_ActivityRate", Output) = False Then Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
		Get
			' The user-code result decides first. ReadOnly hides the field here, Override shows it
			' whatever its value, Check defers to the view mode, and any other result hides it.
			Select Case Me.UserCodeCheckVisibility("GroupID_ActivityRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							' Only summary view drops a field with no value. Every other view mode
							' shows it, even when no group is linked.
							If Me.GroupID_ActivityRate Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "VATCode")> Public ReadOnly Property GroupID_VATCode As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.VATCode

		End Get
	End Property

	Public ReadOnly Property GroupID_VATCode_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_VATCode", Output) = False Then Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_VATCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_VATCode Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "GAEnabled")> Public ReadOnly Property GroupID_GAEnabled As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			Return Me.GroupID_GroupLK?.GAEnabled

		End Get
	End Property

	Public ReadOnly Property GroupID_GAEnabled_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_GAEnabled", Output) = False Then Return XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_GAEnabled")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					' GAEnabled is a Boolean with no empty state to test, so under Check it shows
					' in every view mode, summary included.
					Select Case Me.ViewMode
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "TeacherID")> Public ReadOnly Property GroupID_TeacherID As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.TeacherID

		End Get
	End Property

	Public ReadOnly Property GroupID_TeacherID_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_TeacherID", Output) = False Then Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_TeacherID")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_TeacherID Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "Department")> Public ReadOnly Property GroupID_Department As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.Department

		End Get
	End Property

	Public ReadOnly Property GroupID_Department_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_Department", Output) = False Then Return XperiosLanguage.GetLanguageString("Department", "Department")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_Department_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_Department")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_Department Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "LedgerCode")> Public ReadOnly Property GroupID_LedgerCode As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.LedgerCode

		End Get
	End Property

	Public ReadOnly Property GroupID_LedgerCode_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_LedgerCode", Output) = False Then Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_LedgerCode Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "ActivitySection")> Public ReadOnly Property GroupID_ActivitySection As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.ActivitySection

		End Get
	End Property

	Public ReadOnly Property GroupID_ActivitySection_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_ActivitySection", Output) = False Then Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_ActivitySection Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "ActivityLevel")> Public ReadOnly Property GroupID_ActivityLevel As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.ActivityLevel

		End Get
	End Property

	Public ReadOnly Property GroupID_ActivityLevel_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_ActivityLevel", Output) = False Then Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_ActivityLevel")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_ActivityLevel Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "AgeFrom")> Public ReadOnly Property GroupID_AgeFrom As Byte
		Get
			' Design mode returns 1 for both age bounds, so the sample range runs from 1 to 1.
			If Bootstrapper.IsDesignMode = True Then Return 1
			Return Me.GroupID_GroupLK?.AgeFrom

		End Get
	End Property

	Public ReadOnly Property GroupID_AgeFrom_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_AgeFrom", Output) = False Then Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_AgeFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					' Byte-typed fields have no empty state to test, so under Check they show in
					' every view mode, summary included.
					Select Case Me.ViewMode
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "AgeTo")> Public ReadOnly Property GroupID_AgeTo As Byte
		Get
			If Bootstrapper.IsDesignMode = True Then Return 1
			Return Me.GroupID_GroupLK?.AgeTo

		End Get
	End Property

	Public ReadOnly Property GroupID_AgeTo_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_AgeTo", Output) = False Then Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_AgeTo")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "FullDsc", MaxLength:=4000)> Public ReadOnly Property GroupID_FullDsc As String
		Get
			' In design mode this placeholder text is non-empty, so the field stays visible in
			' summary view.
			If Bootstrapper.IsDesignMode = True Then Return "(FullDsc Value)"
			Return Me.GroupID_GroupLK?.FullDsc

		End Get
	End Property

	Public ReadOnly Property GroupID_FullDsc_Label As String
		Get
			Dim Output As String = ""
			' The default label text for FullDsc is "Full", not the column name.
			If UserGetLabelDsc("GroupID_FullDsc", Output) = False Then Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_FullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							' In Visual Basic, = on strings treats Nothing as equal to "". The
							' field is therefore hidden in summary view both when the text is
							' empty and when GroupID_GroupLK is Nothing.
							If Me.GroupID_FullDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "Audience", MaxLength:=4000)> Public ReadOnly Property GroupID_Audience As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Audience Value)"
			Return Me.GroupID_GroupLK?.Audience

		End Get
	End Property

	Public ReadOnly Property GroupID_Audience_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_Audience", Output) = False Then Return XperiosLanguage.GetLanguageString("Audience", "Audience")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_Audience_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_Audience")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							' Same string rule as FullDsc: a Nothing or empty Audience hides the
							' field in summary view.
							If Me.GroupID_Audience = "" Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)> Public ReadOnly Property GroupID_MinimumRequirements As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(MinimumRequirements Value)"
			Return Me.GroupID_GroupLK?.MinimumRequirements

		End Get
	End Property

	Public ReadOnly Property GroupID_MinimumRequirements_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_MinimumRequirements", Output) = False Then Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_MinimumRequirements")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_MinimumRequirements = "" Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "Instructions", MaxLength:=4000)> Public ReadOnly Property GroupID_Instructions As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Instructions Value)"
			Return Me.GroupID_GroupLK?.Instructions

		End Get
	End Property

	Public ReadOnly Property GroupID_Instructions_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_Instructions", Output) = False Then Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_Instructions_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_Instructions = "" Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "ImageExists")> Public ReadOnly Property GroupID_ImageExists As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			Return Me.GroupID_GroupLK?.ImageExists

		End Get
	End Property

	Public ReadOnly Property GroupID_ImageExists_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_ImageExists", Output) = False Then Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ImageExists_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_ImageExists")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					' ImageExists is a Boolean and is never hidden for being empty. Under Check it
					' shows even when the value is False.
					Select Case Me.ViewMode
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "ReportDiscipline")> Public ReadOnly Property GroupID_ReportDiscipline As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.GroupID_GroupLK?.ReportDiscipline

		End Get
	End Property

	Public ReadOnly Property GroupID_ReportDiscipline_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_ReportDiscipline", Output) = False Then Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ReportDiscipline_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_ReportDiscipline")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_ReportDiscipline Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	''' <summary>
	''' Tags is held as one string of up to the MaxLength set here. The summary-view test only
	''' checks it for being empty and reads no structure from it.
	''' </summary>
	<VSEditor("tblGroup", "Tags", MaxLength:=4000)> Public ReadOnly Property GroupID_Tags As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
			Return Me.GroupID_GroupLK?.Tags

		End Get
	End Property

	Public ReadOnly Property GroupID_Tags_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_Tags", Output) = False Then Return XperiosLanguage.GetLanguageString("Tags", "Tags")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_Tags_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							If Me.GroupID_Tags = "" Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	<VSEditor("tblGroup", "EvidenceRequired")> Public ReadOnly Property GroupID_EvidenceRequired As Integer
		Get
			' The design-mode value 0 counts as "Not Required". Under Check this hides the field
			' in summary view in the designer too.
			If Bootstrapper.IsDesignMode = True Then Return 0
			Return Me.GroupID_GroupLK?.EvidenceRequired

		End Get
	End Property

	Public ReadOnly Property GroupID_EvidenceRequired_Formatted As String
		Get
			Dim Output As String = ""
			' A user formatter takes precedence. Its Output is used only when it returns True.
			If UserGetFormattedValue("GroupID_EvidenceRequired", Output) = False Then
				' This is the fallback when no user formatting applies. 0 gives "Not Required", 1
				' gives "With Application", and any other number gives an empty string. Unlike the
				' labels, these strings go through no XperiosLanguage lookup.
				Select Case Me.GroupID_EvidenceRequired
					Case 0 : Return "Not Required"
					Case 1 : Return "With Application"

					Case Else : Return ""
				End Select
			End If
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_EvidenceRequired_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_EvidenceRequired", Output) = False Then Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_EvidenceRequired_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SummaryViewOnly
							' A value of 0 hides the field in summary view, so under Check the
							' text "Not Required" never appears there. A value of 1 stays visible
							' as "With Application". A value of 2 also stays visible, but its
							' formatted text is empty.
							If Me.GroupID_EvidenceRequired = 0 Then
								Return False
							Else
								Return True
							End If
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
	''' <summary>
	''' This visibility has its own user-code key, separate from GroupID_EvidenceRequired, so each
	''' can be overridden on its own.
	''' </summary>
	Public ReadOnly Property GroupID_EvidenceRequired_No_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				' There is no view-mode test here: under Check this is shown in every view,
				' summary included, whatever the evidence value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Check : Return True
				Case Else : Return False
			End Select

		End Get
	End Property

End Class
