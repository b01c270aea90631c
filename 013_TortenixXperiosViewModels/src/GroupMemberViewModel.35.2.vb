' Exposes fields of the group looked up through GroupID_GroupLK as read-only view-model values,
' each paired with a label and a visibility flag, and sometimes a formatted text. Value properties
' return placeholders in design mode and Nothing when the lookup is absent. Label properties take
' a user-supplied label first and fall back to XperiosLanguage. Visibility properties use the
' result of UserCodeCheckVisibility: ReadOnly hides, Override shows, Check shows unless ViewMode
' is SummaryViewOnly and the value is empty, and any other result hides.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel













	Public ReadOnly Property GroupID_Audience_Label As String
		Get
			Dim Output As String = ""
			' When UserGetLabelDsc returns False, Output is ignored and the XperiosLanguage string
			' for the "Audience" key is returned; otherwise the Output it produced is the label.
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
							' In VB, a Nothing string compares equal to "", so the field is also
							' hidden in summary view when the value is Nothing.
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
			' Design mode returns a placeholder so a designer shows text without a loaded group.
			If Bootstrapper.IsDesignMode = True Then Return "(MinimumRequirements Value)"
			' The ?. operator yields Nothing when there is no group lookup, which the summary-view
			' check treats as empty.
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
							' An empty or Nothing value hides the field only in SummaryViewOnly;
							' other view modes show it even when blank.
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
	<VSEditor("tblGroup", "ReportDiscipline")> Public ReadOnly Property GroupID_ReportDiscipline As Guid?
		Get
			' Design mode returns a fixed Guid, so the property is not Nothing there.
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The ?. operator gives Nothing when the lookup is absent, and that Nothing is what
			' the summary-view check tests for.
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
							' For this Guid? the summary test is Is Nothing rather than comparison
							' with "", so any Guid value counts as present.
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
			' Design mode returns 0, which the formatted property shows as "Not Required" and
			' which summary view hides.
			If Bootstrapper.IsDesignMode = True Then Return 0
			Return Me.GroupID_GroupLK?.EvidenceRequired

		End Get
	End Property

	Public ReadOnly Property GroupID_EvidenceRequired_Formatted As String
		Get
			Dim Output As String = ""
			' A formatted value supplied through UserGetFormattedValue takes precedence; only when
			' it returns False are the built-in codes mapped.
			If UserGetFormattedValue("GroupID_EvidenceRequired", Output) = False Then
				' With no user formatting, a value of 1 gives "With Application", 0 gives "Not
				' Required", and any other code, such as 2, gives an empty string.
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
							' Zero counts as empty here, so in summary view the field is hidden
							' when the value is 0, even though the formatted text for 0 is "Not
							' Required".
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
	Public ReadOnly Property GroupID_EvidenceRequired_No_Visible As Boolean
		Get
			' The key "GroupID_EvidenceRequired_No" is checked separately from the field's own
			' key, so user code can control it independently.
			Select Case Me.UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				' Unlike the other visibility properties, Check returns True without looking at
				' ViewMode or the value, so summary view never hides this item on its own.
				Case TortenixCoreEnums.CheckVisibilityEnum.Check : Return True
				Case Else : Return False
			End Select

		End Get
	End Property

End Class
