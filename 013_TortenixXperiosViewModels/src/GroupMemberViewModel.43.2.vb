''' <summary>
''' This read-only view model exposes fields of the group member's pupil record through
''' PupilID_PupilLK. Each field has a value property, a _Label and a _Visible property, and each
''' consent date also has _Formatted. Nothing is cached, so every read goes back to
''' PupilID_PupilLK and the user settings.
''' </summary>
Public Class GroupMemberViewModel
	Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

	<Core.VSEditorAttribute("tblContact", "ZendevioContactID")>
	Public ReadOnly Property PupilID_ZendevioContactID As System.Guid?
		Get
			' Design mode returns before PupilID_PupilLK is read, so the designer never needs
			' a loaded pupil.
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' This is Nothing both when there is no linked pupil record and when the record
			' holds no contact ID. The Visible check below relies on that to hide the field.
			Return PupilID_PupilLK?.ZendevioContactID
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Label As String
		Get
			Dim mStr As String = ""
			' A label set through UserGetLabelDsc wins. Only when it reports none is the
			' language string looked up, with the second argument as the English text. The key
			' is the same string the visibility check uses, so rename both together with the
			' property.
			If UserGetLabelDsc("PupilID_ZendevioContactID", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
		Get
			' Per-user visibility is looked up by the same key as the label. The three
			' outcomes are Hidden, Shown, and shown unless the value is empty in Normal view
			' mode.
			Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					' VisibleAndNotNull hides an empty value only in Normal view mode. In any
					' other view mode the field is shown even when the contact ID is Nothing.
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ZendevioContactID Is Nothing Then Return False
					End Select
					Return True
			End Select
			' Any visibility value other than the three handled above hides the field.
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' When PupilID_PupilLK is Nothing this reads False, so a missing pupil record and
			' an unticked flag look the same to anything bound here.
			Return If(PupilID_PupilLK?.BlockAllCommunication, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_BlockAllCommunication", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					' The value property coalesces to False, so this Boolean is never Nothing
					' and VisibleAndNotNull shows the field in every view mode, just like
					' Visible.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "Archive")>
	Public ReadOnly Property PupilID_Archive As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' If there is no pupil record, Archive reads False, so an unloaded pupil looks
			' unarchived.
			Return If(PupilID_PupilLK?.Archive, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_Archive_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_Archive", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_Archive_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "Contact2IncludeInCorrespondence")>
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", mStr) = False Then
				' The second argument is the English text passed with the key, and it is shown
				' when no localised string exists.
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "MatureStudent")>
	Public ReadOnly Property PupilID_MatureStudent As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			Return If(PupilID_PupilLK?.MatureStudent, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_MatureStudent", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_MatureStudent")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' MaxLength on the attribute is not applied by this getter, so a longer stored value is
	''' returned whole.
	''' </summary>
	<Core.VSEditorAttribute("tblPupil", "Pronouns", MaxLength:=30)>
	Public ReadOnly Property PupilID_Pronouns As String
		Get
			' The design-mode text names the field in brackets, so each placeholder can be
			' told apart on the design surface.
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return "(Pronouns Value)"
			Return PupilID_PupilLK?.Pronouns
		End Get
	End Property

	Public ReadOnly Property PupilID_Pronouns_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_Pronouns", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							' VB string comparison treats Nothing as equal to "", so this
							' hides the field both when the pronouns are blank and when there
							' is no linked pupil record at all.
							If Me.PupilID_Pronouns = "" Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
	Public ReadOnly Property PupilID_GenderSelfIdentify As String
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return "(GenderSelfIdentify Value)"
			Return PupilID_PupilLK?.GenderSelfIdentify
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_GenderSelfIdentify", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							' As with pronouns, Nothing and "" both count as empty here, so a
							' missing record hides the field the same way a blank entry does.
							If Me.PupilID_GenderSelfIdentify = "" Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
	Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return "(EthnicitySelfIdentify Value)"
			Return PupilID_PupilLK?.EthnicitySelfIdentify
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							' Nothing and "" both count as empty here, so a missing record and
							' a blank entry are hidden alike.
							If Me.PupilID_EthnicitySelfIdentify = "" Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "FSM")>
	Public ReadOnly Property PupilID_FSM As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' If there is no pupil record, FSM reads False, the same as a pupil not flagged.
			Return If(PupilID_PupilLK?.FSM, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_FSM", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("FSM", "FSM")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "PupilPremium")>
	Public ReadOnly Property PupilID_PupilPremium As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' If there is no pupil record, Pupil Premium reads False, the same as a pupil not
			' flagged.
			Return If(PupilID_PupilLK?.PupilPremium, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_PupilPremium", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_PupilPremium")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate1")>
	Public ReadOnly Property PupilID_ConsentDate1 As Date?

		Get
			' This sample date is what the designer shows. Through the fallback pattern it
			' displays as "01-Jan-00".
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate1
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
		Get
			Dim mStr As String = ""
			' A format supplied through UserGetFormattedValue takes precedence. The built-in
			' pattern below is used only when it reports none.
			If UserGetFormattedValue("PupilID_ConsentDate1", mStr) = False Then
				' With no user format and no date, the result stays "", never a placeholder.
				If PupilID_ConsentDate1.HasValue Then
					' The dd-MMM-yy pattern uses the UI culture, not the formatting culture.
					' The design-mode date becomes "01-Jan-00" under English, other UI
					' languages use their own month abbreviation, and only two digits of the
					' year remain.
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate1", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							' Unlike the Boolean flags, a consent date can be Nothing, so
							' VisibleAndNotNull really does hide it in Normal view mode when
							' no date is recorded.
							If Me.PupilID_ConsentDate1 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate2")>
	Public ReadOnly Property PupilID_ConsentDate2 As Date?

		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate2
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
		Get
			Dim mStr As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate2", mStr) = False Then
				If PupilID_ConsentDate2.HasValue Then
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate2", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate2")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ConsentDate2 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate3")>
	Public ReadOnly Property PupilID_ConsentDate3 As Date?

		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate3
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
		Get
			Dim mStr As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate3", mStr) = False Then
				If PupilID_ConsentDate3.HasValue Then
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate3", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ConsentDate3 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate4")>
	Public ReadOnly Property PupilID_ConsentDate4 As Date?

		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate4
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
		Get
			Dim mStr As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate4", mStr) = False Then
				If PupilID_ConsentDate4.HasValue Then
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate4", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ConsentDate4 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate5")>
	Public ReadOnly Property PupilID_ConsentDate5 As Date?

		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate5
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
		Get
			Dim mStr As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate5", mStr) = False Then
				If PupilID_ConsentDate5.HasValue Then
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate5", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ConsentDate5 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentDate6")>
	Public ReadOnly Property PupilID_ConsentDate6 As Date?

		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate6
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
		Get
			Dim mStr As String = ""
			If UserGetFormattedValue("PupilID_ConsentDate6", mStr) = False Then
				If PupilID_ConsentDate6.HasValue Then
					mStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
				End If
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate6", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					Select Case Me.ViewMode
						Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
							If Me.PupilID_ConsentDate6 Is Nothing Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	<Core.VSEditorAttribute("tblPupil", "ConsentGiven1")>
	Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
		Get
			If Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' A missing pupil record reads as consent not given, and so does an unticked box.
			Return If(PupilID_PupilLK?.ConsentGiven1, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven1_Label As String
		Get
			Dim mStr As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven1", mStr) = False Then
				mStr = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
			End If
			Return mStr
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAndNotNull
					' Consent given is a Boolean that is never Nothing here, so
					' VisibleAndNotNull always shows it, whatever the view mode.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

End Class
