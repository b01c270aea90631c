Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
	Inherits PupilActivityViewModel

#Region "Remission"

	Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
		Get
			' A user override decides first. Any result outside the three handled values hides the
			' field.
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' Both branches yield True, so under UserLogic the flag shows in every view mode.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If((ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView), True, True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven5")>
	Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
		Get
			' The designer gets a fixed value so it can render without a loaded pupil.
			If Bootstrapper.IsDesignMode Then Return False
			' A missing pupil lookup reads as consent not given.
			If PupilID_PupilLK Is Nothing Then Return False
			Return PupilID_PupilLK.ConsentGiven5
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven5_Label As String
		Get
			Dim str As String = ""
			' A user-defined label takes precedence. Otherwise the localized string is used, with
			' the English text as the default.
			If UserGetLabelDsc("PupilID_ConsentGiven5", str) = False Then
				str = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If((ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView), True, True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven6")>
	Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If PupilID_PupilLK Is Nothing Then Return False
			Return PupilID_PupilLK.ConsentGiven6
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven6_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven6", str) = False Then
				str = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If((ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView), True, True)
			End Select
			Return False
		End Get
	End Property

	Dim m_Remission_RemissionLK As LKRemissionViewModel
	''' <summary>
	''' Resolves the lookup entry for the Remission ID. Order: no ID gives Nothing, then the parent
	''' RemissionViewModel shortcut, then the cached entry, then a linear search of the collection's
	''' list or this view model's own list.
	''' </summary>
	Public Property Remission_RemissionLK As LKRemissionViewModel
		Get
			' An unset Remission yields Nothing even under a RemissionViewModel parent, so the
			' shortcut below never applies without an ID.
			If Remission Is Nothing Then Return Nothing
			If ParentCollection IsNot Nothing Then
				If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
					' Only an exact RemissionViewModel type takes this path, not a subclass. Its
					' entry is returned without comparing its ID to Remission.
					If ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(RemissionViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
				End If
				' A missing list returns Nothing here, before the loop below would enumerate it.
				If ParentCollection.RemissionLK Is Nothing Then Return Nothing
			Else
				If RemissionLK Is Nothing Then Return Nothing
			End If
			' The cached entry is reused only while its ID still equals Remission. After Remission
			' changes, the lists are searched again.
			If m_Remission_RemissionLK IsNot Nothing Then
				If m_Remission_RemissionLK.ID = Remission Then Return m_Remission_RemissionLK
			End If
			If ParentCollection IsNot Nothing Then
				' With duplicate IDs the first matching entry wins.
				For Each indItem In ParentCollection.RemissionLK
					If indItem.ID = Remission Then
						m_Remission_RemissionLK = indItem
						Exit For
					End If
				Next
			Else
				For Each indItem In RemissionLK
					If indItem.ID = Remission Then
						m_Remission_RemissionLK = indItem
						Exit For
					End If
				Next
			End If
			' Returns the entry found by the search above, or the value already held when the
			' search finds no match.
			Return m_Remission_RemissionLK
		End Get
		Set(value As LKRemissionViewModel)
			' Setting Nothing only clears the cache. Remission keeps its ID and nothing is marked
			' modified.
			m_Remission_RemissionLK = value
			' The Is Nothing test makes a first assignment onto an unset Remission count as a
			' change. Reassigning the same ID does not mark anything modified.
			If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Remission Is Nothing) Then
				Remission = m_Remission_RemissionLK.ID
				' An attached item reports the change through its collection. A detached item
				' flags itself.
				If Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Remission_DisplayName As String
		Get
			' Design mode shows placeholder text instead of resolving the lookup.
			If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			' Without a resolved remission the display name is Nothing rather than empty text.
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.DisplayName
		End Get
	End Property

	<VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
	Public ReadOnly Property Remission_RemissionDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.RemissionDsc
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionDsc_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_RemissionDsc", str) = False Then
				str = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' In VB, a Nothing string equals "", so SimpleView hides the description both when
				' it is empty and when there is no remission. Outside SimpleView it is always
				' shown.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, If(Remission_RemissionDsc = "", False, True), True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
	Public ReadOnly Property Remission_RemissionFullDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.RemissionFullDsc
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionFullDsc_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_RemissionFullDsc", str) = False Then
				str = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, If(Remission_RemissionFullDsc = "", False, True), True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
	Public ReadOnly Property Remission_RemissionType As String
		Get
			' Design mode uses "P" so the designer shows the percentage text.
			If Bootstrapper.IsDesignMode Then Return "P"
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.RemissionType
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_Formatted As String
		Get
			Dim str As String = ""
			' A user-supplied formatted value takes precedence. The built-in code text is used
			' only when none is given.
			If UserGetFormattedValue("Remission_RemissionType", str) = False Then
				Select Case Remission_RemissionType
					' Because "" also equals Nothing, an empty code lands here as well. Codes
					' other than "P" and "V" fall to the blank Else branch.
					Case Is = Nothing : str = ""
					Case Is = "P" : str = "Percentage Remission"
					Case Is = "V" : str = "Value Remission"
					Case Else : str = ""
				End Select
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_RemissionType", str) = False Then
				str = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' SimpleView hides the type when the code is empty or there is no remission.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, If(Remission_RemissionType = "", False, True), True)
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' Under UserLogic this option is always shown, whatever the current remission
				' type.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "RemissionValue")>
	Public ReadOnly Property Remission_RemissionValue As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' Nothing converts to 0 for a Single, so a missing remission cannot be told apart from
			' a zero value.
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.RemissionValue
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Formatted As String
		Get
			Dim str As String = ""
			If UserGetFormattedValue("Remission_RemissionValue", str) = False Then
				' The empty format specifier uses the default Single formatting under the current
				' culture. For example, 12.5 may show "12.5" or "12,5" depending on the culture.
				str = CType(String.Format("{0:}", Remission_RemissionValue), String)
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_RemissionValue", str) = False Then
				str = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RemissionValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' Comparing a Single with Nothing compares it with 0, so in SimpleView a zero
				' value is hidden. A missing remission also reads as 0.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, (Remission_RemissionValue <> Nothing), True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "AvailableOnline")>
	Public ReadOnly Property Remission_AvailableOnline As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			' Nothing converts to False here, so a missing remission reads the same as an unset
			' flag.
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.AvailableOnline
		End Get
	End Property

	Public ReadOnly Property Remission_AvailableOnline_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_AvailableOnline", str) = False Then
				str = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' Both branches yield True, so this flag is never hidden by UserLogic.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, True, True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "AvailableForSchoolsPortal")>
	Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.AvailableForSchoolsPortal
		End Get
	End Property

	Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_AvailableForSchoolsPortal", str) = False Then
				str = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, True, True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "RequestEvidence")>
	Public ReadOnly Property Remission_RequestEvidence As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.RequestEvidence
		End Get
	End Property

	Public ReadOnly Property Remission_RequestEvidence_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_RequestEvidence", str) = False Then
				str = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, True, True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "Funding")>
	Public ReadOnly Property Remission_Funding As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.Funding
		End Get
	End Property

	Public ReadOnly Property Remission_Funding_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_Funding", str) = False Then
				str = XperiosLanguage.GetLanguageString("Funding", "Funding")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_Funding_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_Funding")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' In SimpleView funding is hidden when it is null, which includes having no
				' remission.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, If(Remission_Funding Is Nothing, False, True), True)
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
	Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' Nothing converts to 0, which the formatter renders as empty text and SimpleView
			' hides.
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.ServiceTypeCategoryGroup
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
		Get
			Dim str As String = ""
			If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", str) = False Then
				' Each nonzero bit test counts as True. Names are appended in this fixed order,
				' not in bit order, joined by " And ". For example, 131 (1 + 2 + 128) gives
				' "Centre Tuition And Exams And School Tuition". Bits outside the nine tested are
				' ignored, and 0 leaves the text empty.
				If (Remission_ServiceTypeCategoryGroup And 1) Then
					If str <> "" Then : str += " And " : End If
					str += "Centre Tuition"
				End If
				If (Remission_ServiceTypeCategoryGroup And 128) Then
					If str <> "" Then : str += " And " : End If
					str += "Exams"
				End If
				If (Remission_ServiceTypeCategoryGroup And 16) Then
					If str <> "" Then : str += " And " : End If
					str += "Resource Hire"
				End If
				If (Remission_ServiceTypeCategoryGroup And 2) Then
					If str <> "" Then : str += " And " : End If
					str += "School Tuition"
				End If
				If (Remission_ServiceTypeCategoryGroup And 256) Then
					If str <> "" Then : str += " And " : End If
					str += "Studies"
				End If
				If (Remission_ServiceTypeCategoryGroup And 32) Then
					If str <> "" Then : str += " And " : End If
					str += "Auditions"
				End If
				If (Remission_ServiceTypeCategoryGroup And 4) Then
					If str <> "" Then : str += " And " : End If
					str += "HomeTuition"
				End If
				If (Remission_ServiceTypeCategoryGroup And 64) Then
					If str <> "" Then : str += " And " : End If
					str += "Events"
				End If
				If (Remission_ServiceTypeCategoryGroup And 8) Then
					If str <> "" Then : str += " And " : End If
					str += "Group Membership"
				End If
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", str) = False Then
				str = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' In SimpleView the group is hidden when no category bit is set, including when
				' there is no remission.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView, CBool(Remission_ServiceTypeCategoryGroup <> 0), True)
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				' Each category option is shown under UserLogic whether or not its bit is set.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic : Return True
			End Select
			Return False
		End Get
	End Property

#End Region

End Class
