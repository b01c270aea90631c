' Exposes configuration settings held on ItemModel to bound views, mostly flags plus a one-letter
' waiting-list code and day counts. Settings are offered as a value property alongside companion
' _Label, _Visible, _ToolTip and, for the coded value, _Formatted properties that a view reads by
' name. Getters read ItemModel except in design mode, where fixed sample values come back, and
' fall back to False, 0 or Nothing when no model is loaded. Setters capture the old model value,
' pass the new one to ChangePropertyValue, raise change notification only when it reports a
' change, then always call PropertyModified. Companion properties first ask the user hooks
' UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip and UserGetFormattedValue, and use
' the built-in text or rules only when those give nothing.
#Region "Imports"

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class ConfigurationViewModel
#Region "Properties"


    ''' <summary>
    ''' Tooltip for the ApplySiblingDiscountAcrossGroups setting; it follows the same lookup order
    ''' as every other _ToolTip property here.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroups_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountAcrossGroups")
            ' An empty result from UserDefinedToolTip means no user tooltip; VB string comparison
            ' also treats Nothing as equal to "", so both fall through to the language string
            ' keyed by the name plus "_ToolTip", with the English text as its default.
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroups_ToolTip", "Enter Apply Sibling Discount Across Groups")
            Return ret
        End Get
    End Property


	<VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossGroupsAndTuition")>
	Public Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean
		Get
		' In design mode the getter never touches ItemModel and returns False; at runtime a
		' missing ItemModel also reads as False, so an unloaded configuration looks the same as a
		' cleared flag.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition
			Else
				Return False
			End If
			End If
		End Get
		Set
			' With no ItemModel the whole setter is skipped: the value is dropped and no
			' notification or PropertyModified call happens.
			If ItemModel IsNot Nothing Then
				' The old value is read before ChangePropertyValue runs so PropertyModified
				' receives the value as it stood before this assignment.
				Dim previousValue = ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition, value, "ApplySiblingDiscountAcrossGroupsAndTuition")
				' Bindings are notified only when ChangePropertyValue reports a real change; for
				' example, assigning True over True raises nothing.
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountAcrossGroupsAndTuition")
				' PropertyModified runs even when valueChanged is False, so it sees every
				' assignment that reaches the model, including one that repeats the current value.
				PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossGroupsAndTuition", previousValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills lbl and returns True when a user label exists; on False the language
	''' string keyed by the bare property name, with no suffix unlike the tooltip keys, supplies the
	''' text with the English default as fallback.
	''' </summary>
	Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("ApplySiblingDiscountAcrossGroupsAndTuition", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition", "Apply Sibling Discount Across Groups And Tuition")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Visible As Boolean
		Get

		' Hide and Show from UserCodeCheckVisibility decide outright; Notspecified leaves this
		' flag shown in List mode and in every other view mode alike, and any other enum value
		' hides it.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossGroupsAndTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_ToolTip As String
		Get
			' Same lookup as the other tooltips: a user-defined tooltip wins, otherwise the
			' "_ToolTip" language key with an "Enter ..." default.
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountAcrossGroupsAndTuition")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition_ToolTip", "Enter Apply Sibling Discount Across Groups And Tuition")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossTuition")>
	Public Property ApplySiblingDiscountAcrossTuition As Boolean
		Get
		' Design mode reads False; at runtime a missing ItemModel also reads False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountAcrossTuition
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.ApplySiblingDiscountAcrossTuition
				' Same change sequence as the flag above: capture old value, change, notify only
				' on a real change, then always report through PropertyModified.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountAcrossTuition, value, "ApplySiblingDiscountAcrossTuition")
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountAcrossTuition")
				PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossTuition", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Label As String
		Get
		Dim lbl As String = ""
				' User label first, then the language string keyed by the bare property name.
				If UserGetLabelDsc("ApplySiblingDiscountAcrossTuition", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition", "Apply Sibling Discount Across Tuition")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Visible As Boolean
		Get

		' Only an explicit Hide, or an enum value outside Hide, Show and Notspecified, hides this
		' flag.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuition_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountAcrossTuition")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition_ToolTip", "Enter Apply Sibling Discount Across Tuition")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossTuitionInCentres")>
	Public Property ApplySiblingDiscountAcrossTuitionInCentres As Boolean
		Get
		' Design mode and a missing ItemModel both read as False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountAcrossTuitionInCentres
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.ApplySiblingDiscountAcrossTuitionInCentres
				' ChangePropertyValue decides whether anything changed; PropertyModified still
				' runs with the prior value either way.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountAcrossTuitionInCentres, value, "ApplySiblingDiscountAcrossTuitionInCentres")
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountAcrossTuitionInCentres")
				PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossTuitionInCentres", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("ApplySiblingDiscountAcrossTuitionInCentres", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInCentres", "Apply Sibling Discount Across Tuition In Centres")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres_Visible As Boolean
		Get

		' Visibility is decided by the user hook; Notspecified shows the flag regardless of view
		' mode.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuitionInCentres")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountAcrossTuitionInCentres")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInCentres_ToolTip", "Enter Apply Sibling Discount Across Tuition In Centres")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossTuitionInSchools")>
	Public Property ApplySiblingDiscountAcrossTuitionInSchools As Boolean
		Get
		' Design mode and a missing ItemModel both read as False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountAcrossTuitionInSchools
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.ApplySiblingDiscountAcrossTuitionInSchools
				' Notification is raised only for a real change, for example False to True, never
				' for False to False.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountAcrossTuitionInSchools, value, "ApplySiblingDiscountAcrossTuitionInSchools")
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountAcrossTuitionInSchools")
				PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossTuitionInSchools", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("ApplySiblingDiscountAcrossTuitionInSchools", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInSchools", "Apply Sibling Discount Across Tuition In Schools")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools_Visible As Boolean
		Get

		' Hide and Show decide outright; Notspecified shows the flag.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuitionInSchools")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountAcrossTuitionInSchools")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInSchools_ToolTip", "Enter Apply Sibling Discount Across Tuition In Schools")
			Return ret
		End Get
	End Property

	''' <summary>
	''' The model and key names use the plural "Discounts", unlike the neighbouring sibling-discount
	''' flags, so every string key below repeats that exact spelling.
	''' </summary>
	<VSEditor("tblConfiguration", "ApplySiblingDiscountsAcrossResources")>
	Public Property ApplySiblingDiscountsAcrossResources As Boolean
		Get
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountsAcrossResources
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.ApplySiblingDiscountsAcrossResources
				' The old value is read before the change so PropertyModified receives the value
				' as it was.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountsAcrossResources, value, "ApplySiblingDiscountsAcrossResources")
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountsAcrossResources")
				PropertyModified(Of Boolean)("ApplySiblingDiscountsAcrossResources", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplySiblingDiscountsAcrossResources_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("ApplySiblingDiscountsAcrossResources", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountsAcrossResources", "Apply Sibling Discounts Across Resources")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountsAcrossResources_Visible As Boolean
		Get

		' Same visibility rule as the other flags: only Hide or an unknown enum value hides it.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountsAcrossResources")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountsAcrossResources_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountsAcrossResources")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountsAcrossResources_ToolTip", "Enter Apply Sibling Discounts Across Resources")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "ApplySiblingDiscountToFirstSibling")>
	Public Property ApplySiblingDiscountToFirstSibling As Boolean
		Get
		' Design mode and a missing ItemModel both read as False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.ApplySiblingDiscountToFirstSibling
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.ApplySiblingDiscountToFirstSibling
				' Notify only on a real change; PropertyModified always runs once ItemModel is
				' present.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.ApplySiblingDiscountToFirstSibling, value, "ApplySiblingDiscountToFirstSibling")
				If valueChanged Then RaisePropertyChanged("ApplySiblingDiscountToFirstSibling")
				PropertyModified(Of Boolean)("ApplySiblingDiscountToFirstSibling", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("ApplySiblingDiscountToFirstSibling", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling", "Apply Sibling Discount To First Sibling")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible As Boolean
		Get

		' Notspecified shows this flag in every view mode.
		Select Case UserCodeCheckVisibility("ApplySiblingDiscountToFirstSibling")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("ApplySiblingDiscountToFirstSibling")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling_ToolTip", "Enter Apply Sibling Discount To First Sibling")
			Return ret
		End Get
	End Property

	''' <summary>
	''' UserGetFormattedValue gets the first chance to supply the display text through retVal; only
	''' when it returns False are the stored one-letter codes translated here.
	''' </summary>
	Public ReadOnly Property AssignWaitingListTo_Formatted As String
		Get
			Dim retVal As String = ""
			If UserGetFormattedValue("AssignWaitingListTo", retVal) = False Then
               If AssignWaitingListTo Is Nothing Then
					retVal = ""
				Else
					' Codes map as F to "Faculty Manager", L to "Line Manager", N to "None" and V
					' to "Venue Manager"; an unknown code such as "X" yields an empty string, just
					' as Nothing does.
					Select Case AssignWaitingListTo
						Case "F"
							retVal = "Faculty Manager"
						Case "L"
							retVal = "Line Manager"
						Case "N"
							retVal = "None"
						Case "V"
							retVal = "Venue Manager"
						Case Else
							retVal = ""
					End Select
				End If

			End If
			Return retVal
		End Get
	End Property

	''' <summary>
	''' MaxLength 1 matches the single-letter codes decoded by AssignWaitingListTo_Formatted.
	''' </summary>
	<VSEditor("tblConfiguration", "AssignWaitingListTo",MaxLength:=1)>
	Public Property AssignWaitingListTo As String
		Get
			' Design mode returns "F", which AssignWaitingListTo_Formatted shows as "Faculty
			' Manager"; at runtime without an ItemModel the value is Nothing, which formats as an
			' empty string.
			If Bootstrapper.IsDesignMode Then
				Return "F"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.AssignWaitingListTo
				Else
					Return Nothing
				End If
			End If
		End Get
		Set
			' Unlike the Boolean and Integer setters, a Nothing value is ignored here: the model
			' keeps its old code and neither notification nor PropertyModified runs. An empty
			' string is not Nothing and is passed on to ChangePropertyValue.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.AssignWaitingListTo
				Dim valueChanged As Boolean = ChangePropertyValue(Of String)(ItemModel.AssignWaitingListTo, value, "AssignWaitingListTo")
				If valueChanged Then
					RaisePropertyChanged("AssignWaitingListTo")
					' AssignWaitingListTo_Formatted is derived from this value, so it is raised
					' alongside it to keep the displayed text in step, for example "L" now showing
					' "Line Manager".
					RaisePropertyChanged("AssignWaitingListTo_Formatted")
				End If
				PropertyModified(Of String)("AssignWaitingListTo", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AssignWaitingListTo_Label As String
		Get
		Dim lbl As String = ""
				' User label first, then the language string keyed by the bare property name.
				If UserGetLabelDsc("AssignWaitingListTo", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AssignWaitingListTo", "Assign Waiting List To")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property AssignWaitingListTo_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AssignWaitingListTo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						' In List mode an unset code hides the column: VB treats Nothing as equal
						' to "", so both a missing ItemModel and an empty code return False, while
						' any code such as "N" returns True.
						If AssignWaitingListTo = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	''' <summary>
	''' The Faculty Manager choice is checked under its own key, AssignWaitingListTo_FacultyManager,
	''' and ignores both the view mode and the current value; Notspecified shows it, and only Hide
	''' or an unknown enum value hides it.
	''' </summary>
	Public ReadOnly Property AssignWaitingListTo_FacultyManager_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AssignWaitingListTo_FacultyManager")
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
	''' Line Manager choice, checked under key AssignWaitingListTo_LineManager with the same rule as
	''' the Faculty Manager choice.
	''' </summary>
	Public ReadOnly Property AssignWaitingListTo_LineManager_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AssignWaitingListTo_LineManager")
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
	''' None choice, checked under key AssignWaitingListTo_None; the choice stays visible unless the
	''' hook answers Hide or an unknown value.
	''' </summary>
	Public ReadOnly Property AssignWaitingListTo_None_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AssignWaitingListTo_None")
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
	''' Venue Manager choice, checked under key AssignWaitingListTo_VenueManager with the same rule
	''' as the other three choices.
	''' </summary>
	Public ReadOnly Property AssignWaitingListTo_VenueManager_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AssignWaitingListTo_VenueManager")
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

	Public ReadOnly Property AssignWaitingListTo_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("AssignWaitingListTo")
			' The default text here describes what the setting does rather than following the
			' "Enter ..." pattern; a user-defined tooltip still takes precedence.
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("AssignWaitingListTo_ToolTip", "Where a Teacher cannot accomodate a pupil on the waiting list assign them to one of these")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "AutoApplyServiceRequests")>
	Public Property AutoApplyServiceRequests As Boolean
		Get
		' Design mode and a missing ItemModel both read as False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.AutoApplyServiceRequests
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.AutoApplyServiceRequests
				' Notify only on a real change, then always report the prior value through
				' PropertyModified.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.AutoApplyServiceRequests, value, "AutoApplyServiceRequests")
				If valueChanged Then RaisePropertyChanged("AutoApplyServiceRequests")
				PropertyModified(Of Boolean)("AutoApplyServiceRequests", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AutoApplyServiceRequests_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("AutoApplyServiceRequests", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AutoApplyServiceRequests", "Auto Apply Service Requests")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property AutoApplyServiceRequests_Visible As Boolean
		Get

		' Hide and Show decide outright; Notspecified shows the flag in every view mode.
		Select Case UserCodeCheckVisibility("AutoApplyServiceRequests")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property AutoApplyServiceRequests_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("AutoApplyServiceRequests")
			' A user tooltip wins; otherwise the "_ToolTip" language key is looked up with an
			' "Enter ..." default.
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("AutoApplyServiceRequests_ToolTip", "Enter Auto Apply Service Requests")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "AutoCollectPayments")>
	Public Property AutoCollectPayments As Boolean
		Get
		' Design mode and a missing ItemModel both read as False.
		If Bootstrapper.IsDesignMode Then
					Return False
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.AutoCollectPayments
			Else
				Return False
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.AutoCollectPayments
				' Same change sequence as the other flags; the old value is captured first so
				' PropertyModified gets it.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.AutoCollectPayments, value, "AutoCollectPayments")
				If valueChanged Then RaisePropertyChanged("AutoCollectPayments")
				PropertyModified(Of Boolean)("AutoCollectPayments", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AutoCollectPayments_Label As String
		Get
		Dim lbl As String = ""
				If UserGetLabelDsc("AutoCollectPayments", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AutoCollectPayments", "Auto Collect Payments")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property AutoCollectPayments_Visible As Boolean
		Get

		' Only Hide, or an enum value outside the three handled ones, hides this flag.
		Select Case UserCodeCheckVisibility("AutoCollectPayments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property AutoCollectPayments_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("AutoCollectPayments")
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("AutoCollectPayments_ToolTip", "Enter Auto Collect Payments")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "AutoGenerateDirectTuitionCreditAfterDays")>
	Public Property AutoGenerateDirectTuitionCreditAfterDays As Integer
		Get
		' Design mode reads 1 rather than 0; at runtime a missing ItemModel reads as 0, the same
		' as a stored zero.
		If Bootstrapper.IsDesignMode Then
					Return 1
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.AutoGenerateDirectTuitionCreditAfterDays
			Else
				Return 0
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.AutoGenerateDirectTuitionCreditAfterDays
				' Integer comparison is left to ChangePropertyValue; for example, assigning 7 over
				' 7 raises no notification while 7 to 10 does.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Integer)(ItemModel.AutoGenerateDirectTuitionCreditAfterDays, value, "AutoGenerateDirectTuitionCreditAfterDays")
				If valueChanged Then RaisePropertyChanged("AutoGenerateDirectTuitionCreditAfterDays")
				PropertyModified(Of Integer)("AutoGenerateDirectTuitionCreditAfterDays", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays_Label As String
		Get
		Dim lbl As String = ""
				' User label first, then the language string keyed by the bare property name.
				If UserGetLabelDsc("AutoGenerateDirectTuitionCreditAfterDays", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AutoGenerateDirectTuitionCreditAfterDays", "Auto Generate Direct Tuition Credit After Days")
				Return lbl
			End Get
	End Property

	Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays_Visible As Boolean
		Get

		Select Case UserCodeCheckVisibility("AutoGenerateDirectTuitionCreditAfterDays")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.List Then
						' In List mode a zero count hides the column, so 0, including the 0
						' returned when ItemModel is missing, gives False, while 3 or even -1
						' gives True.
						If AutoGenerateDirectTuitionCreditAfterDays = 0 Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

	End Get
	End Property

	Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays_ToolTip As String
		Get
			Dim ret As String = UserDefinedToolTip("AutoGenerateDirectTuitionCreditAfterDays")
			' A user tooltip wins; otherwise the "_ToolTip" language key is looked up with an
			' "Enter ..." default.
			If ret = "" Then ret = XperiosLanguage.GetLanguageString("AutoGenerateDirectTuitionCreditAfterDays_ToolTip", "Enter Auto Generate Direct Tuition Credit After Days")
			Return ret
		End Get
	End Property

	<VSEditor("tblConfiguration", "AutoGenerateIndirectTuitionCreditAfterDays")>
	Public Property AutoGenerateIndirectTuitionCreditAfterDays As Integer
		Get
		' Design mode reads 1; at runtime a missing ItemModel reads as 0.
		If Bootstrapper.IsDesignMode Then
					Return 1
				Else
					If ItemModel IsNot Nothing Then
			 Return ItemModel.AutoGenerateIndirectTuitionCreditAfterDays
			Else
				Return 0
			End If
			End If
		End Get
		Set
			If ItemModel IsNot Nothing Then
				Dim previousValue = ItemModel.AutoGenerateIndirectTuitionCreditAfterDays
				' Old value captured first; notification only when ChangePropertyValue reports a
				' change; PropertyModified runs either way.
				Dim valueChanged As Boolean = ChangePropertyValue(Of Integer)(ItemModel.AutoGenerateIndirectTuitionCreditAfterDays, value, "AutoGenerateIndirectTuitionCreditAfterDays")
				If valueChanged Then RaisePropertyChanged("AutoGenerateIndirectTuitionCreditAfterDays")
				PropertyModified(Of Integer)("AutoGenerateIndirectTuitionCreditAfterDays", previousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays_Label As String
		Get
		Dim lbl As String = ""
				' A user label from UserGetLabelDsc wins; on False the language string keyed by
				' the bare property name supplies the text, with the English default as fallback.
				If UserGetLabelDsc("AutoGenerateIndirectTuitionCreditAfterDays", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AutoGenerateIndirectTuitionCreditAfterDays", "Auto Generate Indirect Tuition Credit After Days")
				Return lbl
			End Get
	End Property

#End Region


End Class
