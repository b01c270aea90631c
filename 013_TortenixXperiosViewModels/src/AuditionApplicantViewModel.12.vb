' Exposes fields of the pupil linked to an audition applicant as read-only view properties, each
' with a value getter, a label getter and a visibility getter, plus a formatted getter for two of
' them. Every value getter reads through PupilID_PupilLK, returns a fixed placeholder in design
' mode, and returns Nothing, False or 0 when no pupil lookup is loaded. Label and formatted
' getters first give the UserGetLabelDsc and UserGetFormattedValue hooks a chance to supply the
' text, and only fall back to built-in text when the hook returns False. Visible getters let
' UserCodeCheckVisibility force Hide or Show; when it returns Notspecified they depend on
' ViewMode, usually hiding empty values in View mode. Because the visibility getters call the
' value getters, a missing lookup hides most text, Guid and number fields in View mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ContractEnums
Imports Tortenix.Xperios.Core.CoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class AuditionApplicantViewModel


#Region "Field Properties"

	''' <summary>
	''' VSEditor tags the property with table tblPupil, column DietaryNeeds and a 10000-character
	''' limit. This getter shape repeats for every value property below: design mode returns a
	''' literal placeholder, and otherwise the value is read from the pupil lookup.
	''' </summary>
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DietaryNeeds() As String
		Get
			Dim aRet As String
			' The design-mode test runs first, so in the designer the lookup is never read and the
			' placeholder text is returned.
			If Bootstrapper.IsDesignMode Then
				aRet = "(DietaryNeeds Value)"
			Else
				' The lookup goes into a local so the null test and the member read use the same
				' instance. Each call still reads PupilID_PupilLK again, and this getter does not
				' cache the result.
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				' With no pupil loaded the result is Nothing. PupilID_DietaryNeeds_Visible treats
				' that as empty in View mode, because VB's = operator compares Nothing as equal to
				' "".
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.DietaryNeeds
				End If
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' UserGetLabelDsc is asked first, using the property name as the key. Only when it returns
	''' False does the label come from XperiosLanguage, with "DietaryNeeds" as the key and "Dietary
	''' Needs" as the default text.
	''' </summary>
	Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
		Get
			Dim aRet As String = ""
			' aRet starts as "" and is passed to the hook. When the hook returns True, whatever
			' aRet then holds is returned unchanged, even if it is still "".
			If Not UserGetLabelDsc("PupilID_DietaryNeeds", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This property reads the pupil's MedicalNotes with the same 10000-character limit. In View
	''' mode, a Nothing value from a missing lookup hides the field through
	''' PupilID_MedicalNotes_Visible.
	''' </summary>
	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalNotes() As String
		Get
			Dim aRet As String
			If Bootstrapper.IsDesignMode Then
				aRet = "(MedicalNotes Value)"
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.MedicalNotes
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Label() As String
		Get
			Dim aRet As String = ""
			' The key "PupilID_MedicalNotes" must match the one used by the value and visibility
			' hooks, so that custom code can target all three with one name.
			If Not UserGetLabelDsc("PupilID_MedicalNotes", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This is the raw stored string. PupilID_MedicalInformationXML_Formatted builds display text
	''' from it, and the visibility getter tests this raw value rather than the formatted text.
	''' </summary>
	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalInformationXML() As String
		Get
			Dim aRet As String
			If Bootstrapper.IsDesignMode Then
				aRet = "(MedicalInformationXML Value)"
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.MedicalInformationXML
				End If
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' UserGetFormattedValue gets the first chance to supply the text. Otherwise the raw value from
	''' PupilID_MedicalInformationXML, including its design-mode placeholder or Nothing, goes
	''' through CoreFunctions.FormatXMLContent.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted() As String
		Get
			Dim aRet As String = ""
			If Not UserGetFormattedValue("PupilID_MedicalInformationXML", aRet) Then
				aRet = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_MedicalInformationXML", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The UPID string is limited to 50 characters. Like the other text fields, it yields Nothing
	''' when no lookup is loaded.
	''' </summary>
	<VSEditor("tblPupil", "UPID", MaxLength:=50)>
	Public ReadOnly Property PupilID_UPID() As String
		Get
			Dim aRet As String
			If Bootstrapper.IsDesignMode Then
				aRet = "(UPID Value)"
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.UPID
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_UPID", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("UPID", "UPID")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' For Boolean fields, design mode and a missing lookup both produce False. A consumer
	''' therefore cannot tell "no pupil loaded" apart from a stored False.
	''' </summary>
	<VSEditor("tblPupil", "SEND")>
	Public ReadOnly Property PupilID_SEND() As Boolean
		Get
			Dim aRet As Boolean
			If Bootstrapper.IsDesignMode Then
				aRet = False
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = False
				Else
					aRet = aLK.SEND
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_SEND_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_SEND", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("SEND", "SEND")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' LookedAfterChild follows the same Boolean pattern as SEND: False in design mode and with no
	''' lookup, otherwise the lookup's own value.
	''' </summary>
	<VSEditor("tblPupil", "LookedAfterChild")>
	Public ReadOnly Property PupilID_LookedAfterChild() As Boolean
		Get
			Dim aRet As Boolean
			If Bootstrapper.IsDesignMode Then
				aRet = False
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = False
				Else
					aRet = aLK.LookedAfterChild
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_LookedAfterChild", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Adult also reports False when PupilID_PupilLK is Nothing, so the view shows an unchecked
	''' value rather than an empty one.
	''' </summary>
	<VSEditor("tblPupil", "Adult")>
	Public ReadOnly Property PupilID_Adult() As Boolean
		Get
			Dim aRet As Boolean
			If Bootstrapper.IsDesignMode Then
				aRet = False
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = False
				Else
					aRet = aLK.Adult
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Adult", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Adult", "Adult")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' DisabilityNote is free text capped at 10000 characters. Its Nothing-on-missing result drives
	''' PupilID_DisabilityNote_Visible in View mode.
	''' </summary>
	<VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DisabilityNote() As String
		Get
			Dim aRet As String
			If Bootstrapper.IsDesignMode Then
				aRet = "(DisabilityNote Value)"
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.DisabilityNote
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_DisabilityNote", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' For the Guid? fields, design mode returns a parsed, non-Nothing Guid, so the View-mode Is
	''' Nothing test shows the field in the designer. A missing lookup returns Nothing and hides it.
	''' </summary>
	<VSEditor("tblPupil", "Disability1")>
	Public ReadOnly Property PupilID_Disability1() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability1
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability1", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This property is the same as PupilID_Disability1 but reads the lookup's Disability2.
	''' </summary>
	<VSEditor("tblPupil", "Disability2")>
	Public ReadOnly Property PupilID_Disability2() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability2
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability2", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This property reads Disability3. The eight Disability slots differ only in the lookup member
	''' and the hook key.
	''' </summary>
	<VSEditor("tblPupil", "Disability3")>
	Public ReadOnly Property PupilID_Disability3() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability3
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability3", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
			End If
			Return aRet
		End Get
	End Property

	<VSEditor("tblPupil", "Disability4")>
	Public ReadOnly Property PupilID_Disability4() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability4
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability4", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This property reads Disability5 from the lookup, or returns Nothing when no pupil is loaded.
	''' </summary>
	<VSEditor("tblPupil", "Disability5")>
	Public ReadOnly Property PupilID_Disability5() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability5
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability5", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
			End If
			Return aRet
		End Get
	End Property

	<VSEditor("tblPupil", "Disability6")>
	Public ReadOnly Property PupilID_Disability6() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability6
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability6", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
			End If
			Return aRet
		End Get
	End Property

	<VSEditor("tblPupil", "Disability7")>
	Public ReadOnly Property PupilID_Disability7() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability7
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability7", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Disability8 is the last of the eight Guid? slots. It follows the same design-mode and
	''' missing-lookup rules as Disability1.
	''' </summary>
	<VSEditor("tblPupil", "Disability8")>
	Public ReadOnly Property PupilID_Disability8() As Guid?
		Get
			Dim aRet As Guid?
			If Bootstrapper.IsDesignMode Then
				aRet = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.Disability8
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_Disability8", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Design mode returns 1 and a missing lookup returns 0. Example: in View mode
	''' PupilID_SchoolYearOffset_Visible hides a value of 0, so a stored offset of 0 is hidden just
	''' like a missing pupil, while the designer's 1 stays visible.
	''' </summary>
	<VSEditor("tblPupil", "SchoolYearOffset")>
	Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
		Get
			Dim aRet As Integer
			If Bootstrapper.IsDesignMode Then
				aRet = 1
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = 0
				Else
					aRet = aLK.SchoolYearOffset
				End If
			End If
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_SchoolYearOffset", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' MaxLength 1 holds a single-letter code. The design-mode value "N" is rendered as "No" by
	''' PupilID_BeenInCare_Formatted.
	''' </summary>
	<VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
	Public ReadOnly Property PupilID_BeenInCare() As String
		Get
			Dim aRet As String
			If Bootstrapper.IsDesignMode Then
				aRet = "N"
			Else
				Dim aLK As LKPupilViewModel = PupilID_PupilLK
				If aLK Is Nothing Then
					aRet = Nothing
				Else
					aRet = aLK.BeenInCare
				End If
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The hook runs first. Otherwise Nothing becomes "", and the codes "N", "P" and "Y" become
	''' fixed English texts that, unlike the labels, do not pass through XperiosLanguage.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
		Get
			Dim aRet As String = ""
			If Not UserGetFormattedValue("PupilID_BeenInCare", aRet) Then
				' A missing lookup reaches this branch as Nothing and yields empty text. Each
				' reference here calls the PupilID_BeenInCare getter, which reads the lookup
				' again.
				If PupilID_BeenInCare Is Nothing Then
					aRet = ""
				Else
					Select Case PupilID_BeenInCare
						Case "N"
							aRet = "No"
						Case "P"
							aRet = "Prefer not to say"
						Case "Y"
							aRet = "Yes"
						' Any code other than the three listed gives "". For example, "X" shows as
						' blank rather than as the raw letter.
						Case Else
							aRet = ""
					End Select
				End If
			End If
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The label falls back to the language key "BeenInCare" with the default text "Been In Care"
	''' when UserGetLabelDsc returns False.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_Label() As String
		Get
			Dim aRet As String = ""
			If Not UserGetLabelDsc("PupilID_BeenInCare", aRet) Then
				aRet = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
			End If
			Return aRet
		End Get
	End Property


#Region "VisibleDetector Properties"

	''' <summary>
	''' UserCodeCheckVisibility gets the final word through Hide or Show. Notspecified defers to
	''' ViewMode, and any other enum value hides the field. The same rule runs through every
	''' visibility getter below.
	''' </summary>
	Public ReadOnly Property PupilID_LastName_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' Only View mode tests the value, hiding an empty or Nothing last
							' name. Every other mode shows the field whatever its value.
							If PupilID_LastName = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' In View mode this field hides when PupilID_DietaryNeeds is Nothing or "", which includes
	''' every case where no pupil lookup is loaded.
	''' </summary>
	Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_DietaryNeeds = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This follows the same rule as DietaryNeeds: an empty or missing MedicalNotes value hides the
	''' field only in View mode.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_MedicalNotes = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The raw XML string decides visibility, not the formatted text. Formatting through the hook
	''' therefore cannot change whether the field shows.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_MedicalInformationXML = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Example: with no lookup, PupilID_UPID is Nothing, Nothing = "" is True, so aRet is False in
	''' View mode. In any other mode the field shows.
	''' </summary>
	Public ReadOnly Property PupilID_UPID_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_UPID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_UPID = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' A Boolean has no empty state, and both ViewMode branches set True. With Notspecified the
	''' field therefore shows in every mode, even with no pupil loaded and a value of False.
	''' </summary>
	Public ReadOnly Property PupilID_SEND_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_SEND")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							aRet = True
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' As with SEND, only a Hide result from the hook or an unknown enum value hides
	''' LookedAfterChild.
	''' </summary>
	Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							aRet = True
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Adult is always shown unless the hook hides it, because its value is never tested.
	''' </summary>
	Public ReadOnly Property PupilID_Adult_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Adult")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							aRet = True
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' In View mode the field hides when the DisabilityNote text is Nothing or "".
	''' </summary>
	Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_DisabilityNote = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Because the value is Guid?, the View-mode test is Is Nothing rather than a comparison with
	''' "".
	''' </summary>
	Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability1 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This getter applies the same Is Nothing rule as Disability1 to PupilID_Disability2.
	''' </summary>
	Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability2 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability3 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' In View mode, Disability4 hides only when the value is Nothing. Any Guid, including the
	''' design-mode one, keeps it shown.
	''' </summary>
	Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability4 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability5 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Disability6 follows the same rule: the hook decides first, then View mode hides a Nothing
	''' value.
	''' </summary>
	Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability6 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability7")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability7 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Disability8 applies the same rule as the other seven slots. Each slot has its own hook key,
	''' so slots can be hidden individually.
	''' </summary>
	Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_Disability8")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_Disability8 Is Nothing Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The numeric test treats 0 as empty. The value getter returns 0 for a missing lookup, so View
	''' mode hides both that case and a real offset of 0.
	''' </summary>
	Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If (PupilID_SchoolYearOffset = 0) Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' Example: in design mode PupilID_BeenInCare is "N", "N" = "" is False, so the field shows.
	''' With no lookup the value is Nothing and the field hides in View mode.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
		Get
			Dim aRet As Boolean
			Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					aRet = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					aRet = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If PupilID_BeenInCare = "" Then
								aRet = False
							Else
								aRet = True
							End If
						Case Else
							aRet = True
					End Select
				Case Else
					aRet = False
			End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' This getter does not check ViewMode or the stored value, so Notspecified always shows it.
	''' Only a Hide from the hook, or an unknown enum value, hides it.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
		Get
            Dim aRet As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    aRet = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    aRet = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    aRet = True
                Case Else
                    aRet = False
            End Select
			Return aRet
		End Get
	End Property

	''' <summary>
	''' The hook key is spelled "PupilID_BeenInCare_PerferNotToSay", and custom visibility code must
	''' use exactly that string to reach this getter.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
		Get
            Dim aRet As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    aRet = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    aRet = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    aRet = True
                Case Else
                    aRet = False
            End Select
            Return aRet
        End Get
	End Property

	''' <summary>
	''' Like the other two option getters, this one is independent of the current BeenInCare value.
	''' Notspecified shows it in every ViewMode.
	''' </summary>
	Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
		Get
            Dim aRet As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    aRet = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    aRet = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    aRet = True
                Case Else
                    aRet = False
            End Select
            Return aRet
        End Get
	End Property

#End Region

#End Region

End Class
