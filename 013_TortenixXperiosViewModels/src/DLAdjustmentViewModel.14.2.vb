Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Base Class For Adjustment ViewModel.
''' </summary>
Partial Public Class DLAdjustmentViewModel
	Inherits ContactLedgerViewModel

	''' <summary>
	''' Every PupilID_ value property reads through PupilID_PupilLK with ?., so a missing linked
	''' pupil yields Nothing rather than an exception. In design mode a fixed placeholder is
	''' returned before the lookup is touched.
	''' </summary>
	Public ReadOnly Property PupilID_DisplayName As String
		Get
			If IsDesignMode Then Return "(DisplayName)"
			' DisplayName has no label or visibility pair, so it is shown under whatever rules
			' its view applies.
			Return PupilID_PupilLK?.DisplayName
		End Get
	End Property

	<VSEditor("tblPupil", "PupilNo")> Public ReadOnly Property PupilID_PupilNo As Integer
		Get
			If IsDesignMode Then Return 1
			Return PupilID_PupilLK?.PupilNo
		End Get
	End Property

	''' <summary>
	''' Label lookup shared by the _Label properties: a label from UserGetLabelDsc wins. Only
	''' when that call returns False is the translated default used. The user lookup is keyed by
	''' the PupilID_ prefixed name, while the language lookup uses the bare field name with its
	''' display wording, so the two keys are not interchangeable.
	''' </summary>
	Public ReadOnly Property PupilID_PupilNo_Label As String
		Get
			' sValue starts empty and is filled only when UserGetLabelDsc returns True. It is
			' returned only in that case.
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_PupilNo", sValue) Then
				Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
			Else
				Return sValue
			End If
		End Get
	End Property

	''' <summary>
	''' Visibility rule shared by the _Visible properties: an IsHidden or IsVisible result from
	''' the user settings is final. Any other result falls to the view mode. In Maint mode a
	''' field with no value is hidden; in every other mode it is shown.
	''' </summary>
	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					' This is the only branch where the field's own value matters, so the
					' value property is read only in Maint mode.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' For this numeric field, "no value" means 0, so a pupil number of 0
						' hides the field in Maint mode.
						If PupilID_PupilNo = 0 Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property PupilID_LastName As String
		Get
			If IsDesignMode Then Return "(LastName Value)"
			Return PupilID_PupilLK?.LastName
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_LastName", sValue) Then
				Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' VB's = treats Nothing as equal to "", so this hides the field both
						' when the last name is blank and when no pupil is linked at all.
						If PupilID_LastName = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)> Public ReadOnly Property PupilID_DietaryNeeds As String
		Get
			If IsDesignMode Then Return "(DietaryNeeds Value)"
			Return PupilID_PupilLK?.DietaryNeeds
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_DietaryNeeds", sValue) Then
				Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same blank test as the last name: missing or empty notes hide the
						' field in Maint mode.
						If PupilID_DietaryNeeds = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)> Public ReadOnly Property PupilID_MedicalNotes As String
		Get
			If IsDesignMode Then Return "(MedicalNotes Value)"
			Return PupilID_PupilLK?.MedicalNotes
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_MedicalNotes", sValue) Then
				Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						If PupilID_MedicalNotes = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)> Public ReadOnly Property PupilID_MedicalInformationXML As String
		Get
			If IsDesignMode Then Return "(MedicalInformationXML Value)"
			Return PupilID_PupilLK?.MedicalInformationXML
		End Get
	End Property

	''' <summary>
	''' A value from UserGetFormattedValue takes precedence. Otherwise the raw XML goes to
	''' CoreFunctions.FormatXMLContent, which receives Nothing when no pupil is linked.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("PupilID_MedicalInformationXML", sValue) Then
				' When no user formatting applies, this is the only path that formats the raw
				' XML, so every consumer of the formatted property sees either the user's text
				' or this output.
				Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_MedicalInformationXML", sValue) Then
				Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' The blank test is on the raw XML, not on the formatted text, so what
						' the formatter returns has no effect on visibility.
						If PupilID_MedicalInformationXML = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "UPID", MaxLength:=50)> Public ReadOnly Property PupilID_UPID As String
		Get
			If IsDesignMode Then Return "(UPID Value)"
			Return PupilID_PupilLK?.UPID
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_UPID", sValue) Then
				Return XperiosLanguage.GetLanguageString("UPID", "UPID")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_UPID")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						If PupilID_UPID = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "SEN", MaxLength:=4)> Public ReadOnly Property PupilID_SEN As String
		Get
			If IsDesignMode Then Return "(SEN Value)"
			Return PupilID_PupilLK?.SEN
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_SEN", sValue) Then
				Return XperiosLanguage.GetLanguageString("SEN", "SEN")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_SEN")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' SEN holds at most 4 characters per its editor attribute, but only
						' emptiness matters here: a blank or missing value hides it in Maint
						' mode.
						If PupilID_SEN = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' With Boolean fields, a pupil lookup of Nothing still has to come out as a Boolean, so
	''' the returned value cannot show "no pupil" the way the string fields do.
	''' </summary>
	<VSEditor("tblPupil", "LookedAfterChild")> Public ReadOnly Property PupilID_LookedAfterChild As Boolean
		Get
			If IsDesignMode Then Return False
			Return PupilID_PupilLK?.LookedAfterChild
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_LookedAfterChild", sValue) Then
				Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					' A Boolean has no empty state, so Maint mode adds no value check here.
					' Both branches return True, and only the user setting can hide this
					' field.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Adult")> Public ReadOnly Property PupilID_Adult As Boolean
		Get
			If IsDesignMode Then Return False
			Return PupilID_PupilLK?.Adult
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Adult", sValue) Then
				Return XperiosLanguage.GetLanguageString("Adult", "Adult")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Adult")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					' As with LookedAfterChild, both view-mode branches return True, so only
					' the user setting can hide this field.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)> Public ReadOnly Property PupilID_DisabilityNote As String
		Get
			If IsDesignMode Then Return "(DisabilityNote Value)"
			Return PupilID_PupilLK?.DisabilityNote
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_DisabilityNote", sValue) Then
				Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						If PupilID_DisabilityNote = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' The Disability fields are nullable GUIDs. The design-time value is a parsed GUID rather
	''' than Nothing, so HasValue is True while designing.
	''' </summary>
	<VSEditor("tblPupil", "Disability1")> Public ReadOnly Property PupilID_Disability1 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability1
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability1", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability1")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Nullable GUIDs use HasValue instead of the string blank test. Both
						' an unset disability and a missing pupil leave no value, so either
						' hides the field in Maint mode.
						If Not PupilID_Disability1.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability2")> Public ReadOnly Property PupilID_Disability2 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability2
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability2", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability2")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability2.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability3")> Public ReadOnly Property PupilID_Disability3 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability3
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability3", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability3")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability3.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability4")> Public ReadOnly Property PupilID_Disability4 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability4
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability4", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability4")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability4.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability5")> Public ReadOnly Property PupilID_Disability5 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability5
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability5", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability5")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability5.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability6")> Public ReadOnly Property PupilID_Disability6 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability6
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability6", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability6")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability6.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability7")> Public ReadOnly Property PupilID_Disability7 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability7
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability7", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability7")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' Same HasValue rule as Disability1.
						If Not PupilID_Disability7.HasValue Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "Disability8")> Public ReadOnly Property PupilID_Disability8 As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Disability8
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_Disability8", sValue) Then
				Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
			Else
				Return sValue
			End If
		End Get
	End Property

End Class
