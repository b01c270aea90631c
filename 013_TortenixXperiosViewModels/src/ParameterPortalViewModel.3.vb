' Exposes the portal parameter record held in ItemModel to the UI as bindable properties, most
' fields having a value property plus label, visibility and tooltip companions. Value getters read
' from ItemModel, or return placeholders in design mode. Setters write through
' ChangePropertyValue, raise PropertyChanged only on a real change, and then always report to
' PropertyModified with the prior value. Label, tooltip, visibility and Theme display text each
' ask a user-code hook first, and fall back to XperiosLanguage strings or fixed rules only when
' the hook gives nothing. Visibility also depends on ViewMode: in FrmEdit, empty fields are
' hidden.
Imports Tortenix.Xperios.Core

Partial Public Class ParameterPortalViewModel


	Public ReadOnly Property ParameterPortal_ToolTip As String
		Get
			' An empty result from UserDefinedToolTip means there is no user tooltip. The
			' localized string under ParameterPortal_ToolTip, with its English default, is then
			' used. Every _ToolTip property below follows this same fallback.
			Dim vsToolTip As String = UserDefinedToolTip("ParameterPortal")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("ParameterPortal_ToolTip", "Enter Parameter Portal")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Maps the property to column PrivacyText of tblParameterPortal with a MaxLength of 4000. The
	''' setter below does no length check of its own.
	''' </summary>
	<VSEditor("tblParameterPortal", "PrivacyText", MaxLength:=4000)>
	Public Property PrivacyText As String
		Get
			' The designer gets a fixed placeholder so bound controls show something without a
			' loaded record.
			If Bootstrapper.IsDesignMode Then
				Return "(PrivacyText Value)"
			Else
				' With no record loaded the getter returns Nothing rather than throwing.
				Return If(ItemModel Is Nothing, Nothing, ItemModel.PrivacyText)
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored, so a binding can set the field to "" but never clear it
			' to Nothing. A write with no ItemModel is dropped silently.
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			' The old value is read before ChangePropertyValue runs, so PropertyModified receives
			' the value as it was before this set.
			Dim vsInitialValue As String = ItemModel.PrivacyText
			' PropertyChanged is raised only when ChangePropertyValue reports a change. Writing
			' the same text again causes no UI refresh.
			If ChangePropertyValue(ItemModel.PrivacyText, value, NameOf(PrivacyText)) Then
				RaisePropertyChanged(NameOf(PrivacyText))
			End If
			' PropertyModified is called whether or not the value changed, always passing the
			' captured old value and True.
			PropertyModified(NameOf(PrivacyText), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property PrivacyText_Label As String
		Get
			Dim vsLabel As String = ""
			' If UserGetLabelDsc returns True, the text it placed in vsLabel is used. Otherwise
			' the localized string keyed by the field name is used, defaulting to "Privacy Text".
			' All _Label properties share this pattern.
			If Not UserGetLabelDsc("PrivacyText", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("PrivacyText", "Privacy Text")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property PrivacyText_Visible As Boolean
		Get
			' A user-code Show or Hide wins outright. Only NotSpecified falls through to the
			' ViewMode rule, and any other enum value hides the field.
			Select Case UserCodeCheckVisibility("PrivacyText")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' In FrmEdit an empty value hides the field. VB string "=" treats
							' Nothing as equal to "", so a null PrivacyText hides it too: for
							' example, Nothing in FrmEdit gives False, while "abc" gives True.
							Return If(PrivacyText = "", False, True)
						' Outside FrmEdit the field is shown even when empty.
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PrivacyText_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("PrivacyText")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("PrivacyText_ToolTip", "Enter Privacy Text")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Linked to tblParameterPortal.PrivacyURL with MaxLength 140. Like PrivacyText, its setter
	''' ignores Nothing and a missing ItemModel.
	''' </summary>
	<VSEditor("tblParameterPortal", "PrivacyURL", MaxLength:=140)>
	Public Property PrivacyURL As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PrivacyURL Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.PrivacyURL)
			End If
		End Get
		Set(value As String)
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.PrivacyURL
			If ChangePropertyValue(ItemModel.PrivacyURL, value, NameOf(PrivacyURL)) Then
				RaisePropertyChanged(NameOf(PrivacyURL))
			End If
			PropertyModified(NameOf(PrivacyURL), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property PrivacyURL_Label As String
		Get
			Dim vsLabel As String = ""
			' Falls back to the localized "PrivacyURL" key with "Privacy URL" as default when no
			' user label exists.
			If Not UserGetLabelDsc("PrivacyURL", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("PrivacyURL", "Privacy URL")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property PrivacyURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PrivacyURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' An empty or Nothing PrivacyURL hides the field in FrmEdit only.
							Return If(PrivacyURL = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PrivacyURL_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("PrivacyURL")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("PrivacyURL_ToolTip", "Enter Privacy URL")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Bound to tblParameterPortal.PronounQuestion with MaxLength 128.
	''' </summary>
	<VSEditor("tblParameterPortal", "PronounQuestion", MaxLength:=128)>
	Public Property PronounQuestion As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PronounQuestion Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.PronounQuestion)
			End If
		End Get
		Set(value As String)
			' Same write rules as the other text fields: Nothing and a missing record both leave
			' the model untouched.
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.PronounQuestion
			If ChangePropertyValue(ItemModel.PronounQuestion, value, NameOf(PronounQuestion)) Then
				RaisePropertyChanged(NameOf(PronounQuestion))
			End If
			PropertyModified(NameOf(PronounQuestion), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property PronounQuestion_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("PronounQuestion", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("PronounQuestion", "Pronoun Question")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property PronounQuestion_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PronounQuestion")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' Same empty-hides-in-FrmEdit rule as the other text fields.
							Return If(PronounQuestion = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PronounQuestion_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("PronounQuestion")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("PronounQuestion_ToolTip", "Enter Pronoun Question")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' The brackets escape the identifier only. NameOf([ReturnURL]) still yields "ReturnURL",
	''' matching the key used by the label, visibility and tooltip lookups.
	''' </summary>
	<VSEditor("tblParameterPortal", "ReturnURL", MaxLength:=140)>
	Public Property [ReturnURL] As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ReturnURL Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.ReturnURL)
			End If
		End Get
		Set(value As String)
			' Nothing is rejected here as well, so ReturnURL can be emptied only by setting "".
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.ReturnURL
			If ChangePropertyValue(ItemModel.ReturnURL, value, NameOf([ReturnURL])) Then
				RaisePropertyChanged(NameOf([ReturnURL]))
			End If
			PropertyModified(NameOf([ReturnURL]), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property ReturnURL_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("ReturnURL", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("ReturnURL", "Return URL")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property ReturnURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReturnURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' An empty ReturnURL is hidden in FrmEdit and shown in every other
							' mode.
							Return If(ReturnURL = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ReturnURL_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("ReturnURL")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("ReturnURL_ToolTip", "Enter Return URL")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' A Boolean column, so the attribute carries no MaxLength.
	''' </summary>
	<VSEditor("tblParameterPortal", "ShowAllSchools")>
	Public Property ShowAllSchools As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode shows the checkbox unchecked.
				Return False
			Else
				' A missing record reads as False, so it looks the same as a stored False.
				Return If(ItemModel Is Nothing, False, ItemModel.ShowAllSchools)
			End If
		End Get
		Set(value As Boolean)
			' A Boolean cannot be Nothing, so only the missing-record case stops the write.
			If ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As Boolean = ItemModel.ShowAllSchools
			If ChangePropertyValue(ItemModel.ShowAllSchools, value, NameOf(ShowAllSchools)) Then
				RaisePropertyChanged(NameOf(ShowAllSchools))
			End If
			PropertyModified(NameOf(ShowAllSchools), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property ShowAllSchools_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("ShowAllSchools", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("ShowAllSchools", "Show All Schools")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property ShowAllSchools_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ShowAllSchools")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					' Both ViewMode branches return True, so with no user-code decision the field
					' is always shown. Unlike the text fields, a False value does not count as
					' empty.
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ShowAllSchools_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("ShowAllSchools")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("ShowAllSchools_ToolTip", "Enter Show All Schools")
			Return vsToolTip
		End Get
	End Property

	<VSEditor("tblParameterPortal", "ShowServiceTypeFilter")>
	Public Property ShowServiceTypeFilter As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' Reads False when no record is loaded, just like ShowAllSchools.
				Return If(ItemModel Is Nothing, False, ItemModel.ShowServiceTypeFilter)
			End If
		End Get
		Set(value As Boolean)
			' Only a missing ItemModel blocks the write; both True and False are stored.
			If ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As Boolean = ItemModel.ShowServiceTypeFilter
			If ChangePropertyValue(ItemModel.ShowServiceTypeFilter, value, NameOf(ShowServiceTypeFilter)) Then
				RaisePropertyChanged(NameOf(ShowServiceTypeFilter))
			End If
			PropertyModified(NameOf(ShowServiceTypeFilter), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property ShowServiceTypeFilter_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("ShowServiceTypeFilter", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("ShowServiceTypeFilter", "Show Service Type Filter")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property ShowServiceTypeFilter_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ShowServiceTypeFilter")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					' Always visible under NotSpecified, whatever the ViewMode.
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ShowServiceTypeFilter_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("ShowServiceTypeFilter")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("ShowServiceTypeFilter_ToolTip", "Enter Show Service Type Filter")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Turns the numeric Theme into display text, unless UserGetFormattedValue supplies it and
	''' returns True. Example: Theme = 3 gives "Teal", while Theme = 7 or no value gives "".
	''' </summary>
	Public ReadOnly Property Theme_Formatted As String
		Get
			Dim sDisplayValue As String = ""
			If UserGetFormattedValue("Theme", sDisplayValue) = False Then
				' nVal is a Nullable(Of Integer). When it has no value, each comparison yields
				' Nothing, which an If statement treats as False, so control reaches the Else
				' branch.
				Dim nVal = Theme
				If nVal = 1 Then
					sDisplayValue = "Dark"
				ElseIf nVal = 2 Then
					sDisplayValue = "Blue"
				ElseIf nVal = 3 Then
					sDisplayValue = "Teal"
				ElseIf nVal = 4 Then
					sDisplayValue = "Blue with Light Heading and Footer"
				Else
					sDisplayValue = ""
				End If
			End If
			Return sDisplayValue
		End Get
	End Property

	<VSEditor("tblParameterPortal", "Theme")>
	Public Property Theme As Nullable(Of Integer)
		Get
			If Bootstrapper.IsDesignMode Then
				' The design-mode value 1 makes Theme_Formatted show "Dark" in the designer,
				' unless user code overrides it.
				Return 1
			Else
				' CType(Nothing, Nullable(Of Integer)) keeps both branches of If typed as
				' Nullable, so a missing record reads as no value rather than 0.
				Return If(ItemModel Is Nothing, CType(Nothing, Nullable(Of Integer)), ItemModel.Theme)
			End If
		End Get
		Set(value As Nullable(Of Integer))
			' A value-less Nullable is ignored, so Theme can be changed through this property but
			' never cleared.
			If Not value.HasValue OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As Nullable(Of Integer) = ItemModel.Theme
			' value.Value is safe here because the guard above has already excluded the no-value
			' case.
			If ChangePropertyValue(ItemModel.Theme, value.Value, NameOf(Theme)) Then
				RaisePropertyChanged(NameOf(Theme))
				' Theme_Formatted is derived from Theme, so bindings showing the text are told to
				' refresh alongside the number.
				RaisePropertyChanged(NameOf(Theme_Formatted))
			End If
			' As with the other setters, PropertyModified is called with the old Theme even when
			' nothing changed.
			PropertyModified(NameOf(Theme), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property Theme_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("Theme", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("Theme", "Theme")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property Theme_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' In FrmEdit a Theme of 0 hides the field. Values 1 to 4, which have
							' display names, keep it visible.
							Return If(Theme = 0, False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Controls whether the Dark choice is offered; it is shown unless user code hides it. Unlike
	''' field visibility, no ViewMode rule applies.
	''' </summary>
	Public ReadOnly Property Theme_Dark_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme_Dark")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_Blue_Visible As Boolean
		Get
			' The Blue option follows the same rule: user code decides, otherwise it is shown.
			Select Case UserCodeCheckVisibility("Theme_Blue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_Teal_Visible As Boolean
		Get
			' The Teal option is visible by default, with user code able to force Show or Hide.
			Select Case UserCodeCheckVisibility("Theme_Teal")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_BlueLightHeading_Visible As Boolean
		Get
			' Governs the option that Theme_Formatted names "Blue with Light Heading and Footer",
			' which is Theme value 4.
			Select Case UserCodeCheckVisibility("Theme_BlueLightHeading")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("Theme")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("Theme_ToolTip", "Enter Theme")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Colour text is stored in tblParameterPortal.Theme_BorderColour with MaxLength 9. The setter
	''' does not check its format.
	''' </summary>
	<VSEditor("tblParameterPortal", "Theme_BorderColour", MaxLength:=9)>
	Public Property Theme_BorderColour As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Theme_BorderColour Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.Theme_BorderColour)
			End If
		End Get
		Set(value As String)
			' Nothing is rejected, so the colour can be blanked only by assigning "".
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.Theme_BorderColour
			If ChangePropertyValue(ItemModel.Theme_BorderColour, value, NameOf(Theme_BorderColour)) Then
				RaisePropertyChanged(NameOf(Theme_BorderColour))
			End If
			PropertyModified(NameOf(Theme_BorderColour), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property Theme_BorderColour_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("Theme_BorderColour", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("Theme_BorderColour", "Theme  Border Colour")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property Theme_BorderColour_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme_BorderColour")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' An empty border colour is hidden in FrmEdit and shown in every other
							' mode.
							Return If(Theme_BorderColour = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_BorderColour_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("Theme_BorderColour")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("Theme_BorderColour_ToolTip", "Enter Theme  Border Colour")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Bound to tblParameterPortal.Theme_ButtonAccentColour with MaxLength 9, like the other colour
	''' fields.
	''' </summary>
	<VSEditor("tblParameterPortal", "Theme_ButtonAccentColour", MaxLength:=9)>
	Public Property Theme_ButtonAccentColour As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Theme_ButtonAccentColour Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.Theme_ButtonAccentColour)
			End If
		End Get
		Set(value As String)
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.Theme_ButtonAccentColour
			' PropertyChanged follows only a real change reported by ChangePropertyValue.
			If ChangePropertyValue(ItemModel.Theme_ButtonAccentColour, value, NameOf(Theme_ButtonAccentColour)) Then
				RaisePropertyChanged(NameOf(Theme_ButtonAccentColour))
			End If
			PropertyModified(NameOf(Theme_ButtonAccentColour), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property Theme_ButtonAccentColour_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("Theme_ButtonAccentColour", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("Theme_ButtonAccentColour", "Theme  Button Accent Colour")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonAccentColour_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme_ButtonAccentColour")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' An empty accent colour is hidden only when ViewMode is FrmEdit.
							Return If(Theme_ButtonAccentColour = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonAccentColour_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("Theme_ButtonAccentColour")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("Theme_ButtonAccentColour_ToolTip", "Enter Theme  Button Accent Colour")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Uses the same column mapping and MaxLength 9 as the other theme colours.
	''' </summary>
	<VSEditor("tblParameterPortal", "Theme_ButtonColour", MaxLength:=9)>
	Public Property Theme_ButtonColour As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Theme_ButtonColour Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.Theme_ButtonColour)
			End If
		End Get
		Set(value As String)
			' Writes are dropped when the value is Nothing or no record is loaded.
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.Theme_ButtonColour
			If ChangePropertyValue(ItemModel.Theme_ButtonColour, value, NameOf(Theme_ButtonColour)) Then
				RaisePropertyChanged(NameOf(Theme_ButtonColour))
			End If
			PropertyModified(NameOf(Theme_ButtonColour), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property Theme_ButtonColour_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("Theme_ButtonColour", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("Theme_ButtonColour", "Theme  Button Colour")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonColour_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme_ButtonColour")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' Hidden in FrmEdit when no button colour is set.
							Return If(Theme_ButtonColour = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonColour_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("Theme_ButtonColour")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("Theme_ButtonColour_ToolTip", "Enter Theme  Button Colour")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' The radius is kept as text, limited to 4 characters by the column mapping, and is not parsed
	''' here.
	''' </summary>
	<VSEditor("tblParameterPortal", "Theme_ButtonRadius", MaxLength:=4)>
	Public Property Theme_ButtonRadius As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Theme_ButtonRadius Value)"
			Else
				Return If(ItemModel Is Nothing, Nothing, ItemModel.Theme_ButtonRadius)
			End If
		End Get
		Set(value As String)
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.Theme_ButtonRadius
			' No numeric check is made; any non-Nothing string is passed to ChangePropertyValue.
			If ChangePropertyValue(ItemModel.Theme_ButtonRadius, value, NameOf(Theme_ButtonRadius)) Then
				RaisePropertyChanged(NameOf(Theme_ButtonRadius))
			End If
			PropertyModified(NameOf(Theme_ButtonRadius), vsInitialValue, True)
		End Set
	End Property

	Public ReadOnly Property Theme_ButtonRadius_Label As String
		Get
			Dim vsLabel As String = ""
			If Not UserGetLabelDsc("Theme_ButtonRadius", vsLabel) Then vsLabel = XperiosLanguage.GetLanguageString("Theme_ButtonRadius", "Theme  Button Radius")
			Return vsLabel
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonRadius_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Theme_ButtonRadius")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case ViewMode
						Case ENUM_ViewMode.FrmEdit
							' An empty radius string hides the field in FrmEdit.
							Return If(Theme_ButtonRadius = "", False, True)
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Theme_ButtonRadius_ToolTip As String
		Get
			Dim vsToolTip As String = UserDefinedToolTip("Theme_ButtonRadius")
			If vsToolTip = "" Then vsToolTip = XperiosLanguage.GetLanguageString("Theme_ButtonRadius_ToolTip", "Enter Theme  Button Radius")
			Return vsToolTip
		End Get
	End Property

	''' <summary>
	''' Maps to tblParameterPortal.Theme_Font with MaxLength 128.
	''' </summary>
	<VSEditor("tblParameterPortal", "Theme_Font", MaxLength:=128)>
	Public Property Theme_Font As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Theme_Font Value)"
			Else
				' Returns Nothing when no record is loaded.
				Return If(ItemModel Is Nothing, Nothing, ItemModel.Theme_Font)
			End If
		End Get
		Set(value As String)
			' Follows the same write path as the other text fields: a Nothing value or missing
			' record ends the set before the old value is captured.
			If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
			Dim vsInitialValue As String = ItemModel.Theme_Font
			If ChangePropertyValue(ItemModel.Theme_Font, value, NameOf(Theme_Font)) Then
				RaisePropertyChanged(NameOf(Theme_Font))
			End If
			' Reports the set to PropertyModified even when the font text was unchanged.
			PropertyModified(NameOf(Theme_Font), vsInitialValue, True)
		End Set
	End Property

End Class
