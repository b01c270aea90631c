' Exposes one parameter-portal settings record to a bound form, reading and writing each field
' through ItemModel, the ParameterPortalModel held by the base class. Each field has a value
' property and Label, Visible and ToolTip companions; each companion first asks a user-code hook
' (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip) and falls back to a built-in
' default. DetailedMedicalForm stores a form ID that is resolved against the TortenixFormLK lookup
' list, so LoadLookups must fill that list before the checkbox or the derived form fields can
' work. GetItem loads lookups, then fetches the model through ParameterPortalProxy. Save sends
' ItemModel back through the same proxy only when the model reports added, modified or deleted
' state.
Option Strict On

Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels


''' <summary>
''' Every field setter writes straight into ItemModel, so ItemModel must be assigned, by GetItem or
''' by the design-mode factory, before any property is set.
''' </summary>
Public Class ParameterPortalViewModel
	Inherits RecordCardBaseViewModel(Of ParameterPortalModel)

	''' <summary>
	''' The attribute carries the table name and the column name for this property. The record ID is
	''' also written here by SetRecordID.
	''' </summary>
	<VSEditor("tblParameterPortal", "ParameterPortal")> _
	Public Property [ParameterPortal]() As Guid
		Get
			' In the designer there is no loaded model, so the getter returns a fixed placeholder
			' and never reaches ItemModel.
			If bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.ParameterPortal
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As [Guid])
			' The old value is read before ChangePropertyValue so that PropertyModified receives
			' the value as it was before the write.
			Dim old = ItemModel.ParameterPortal
			If ChangePropertyValue(ItemModel.ParameterPortal, value, NameOf([ParameterPortal]))
				RaisePropertyChanged(NameOf([ParameterPortal]))
			End If

			' PropertyModified runs even when ChangePropertyValue returns False, so it is also
			' told about assignments that did not change the value.
			PropertyModified(NameOf([ParameterPortal]), old)
		End Set
	End Property

	''' <summary>
	''' A user-code override is used when UserGetLabelDsc returns True. Otherwise the text comes
	''' from EnsembleViewModel, keyed by the property name, with the literal as the default text.
	''' </summary>
	Public ReadOnly Property [ParameterPortal_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([ParameterPortal]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([ParameterPortal]), "Parameter Portal")
			End If
		End Get
	End Property
	''' <summary>
	''' Visibility resolves in two steps: an explicit True or False from user code wins, and only
	''' VisibilityDefault falls through to the view-mode rule below.
	''' </summary>
	Public ReadOnly Property [ParameterPortal_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([ParameterPortal]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					' For this field both view-mode branches return True, so VisibilityDefault
					' always shows it.
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							Return True
						Case Else
							Return True
					End Select
				' Any CheckVisibilityEnum value other than the three named ones hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [ParameterPortal_ToolTip]() As String
		Get
			' In VB, comparing with "" also matches Nothing, so a missing or empty user tooltip
			' falls back to the generated text.
			Dim userToolTip = UserDefinedToolTip(NameOf([ParameterPortal]))
			' For example, with no user tooltip this returns "Enter ParameterPortal", built from
			' the property name without spaces.
			If userToolTip = "" Then userToolTip = "Enter " + "ParameterPortal"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This is a Boolean field that follows the same get/set pattern. With no model it reads as
	''' False.
	''' </summary>
	<VSEditor("tblParameterPortal", "CanSelectFromCatalog")> _
	Public Property [CanSelectFromCatalog]() As Boolean
		Get
			If bootstrapper.isDesignMode Then
				Return False
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.CanSelectFromCatalog
				Else
					Return False
				End If
			End If
		End Get
		Set(ByVal value As Boolean)
			' Like every setter here, this dereferences ItemModel without a null check.
			Dim old = ItemModel.CanSelectFromCatalog
			If ChangePropertyValue(ItemModel.CanSelectFromCatalog, value, NameOf([CanSelectFromCatalog]))
				RaisePropertyChanged(NameOf([CanSelectFromCatalog]))
			End If

			PropertyModified(NameOf([CanSelectFromCatalog]), old)
		End Set
	End Property

	Public ReadOnly Property [CanSelectFromCatalog_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([CanSelectFromCatalog]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([CanSelectFromCatalog]), "Can Select From Catalog")
			End If
		End Get
	End Property
	Public ReadOnly Property [CanSelectFromCatalog_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([CanSelectFromCatalog]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [CanSelectFromCatalog_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([CanSelectFromCatalog]))
			If userToolTip = "" Then userToolTip = "Enter " + "CanSelectFromCatalog"
			Return userToolTip
		End Get
	End Property

	<VSEditor("tblParameterPortal", "Theme")> _
	Public Property [Theme]() As Integer
		Get
			' The design-mode value is 1 rather than 0, so Theme_Visible below still shows the
			' field in the designer under display mode.
			If bootstrapper.isDesignMode Then
				Return 1
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.Theme
				Else
					' A missing model reads as 0, which Theme_Visible treats as empty.
					Return 0
				End If
			End If
		End Get
		Set(ByVal value As Integer)
			Dim old = ItemModel.Theme
			If ChangePropertyValue(ItemModel.Theme, value, NameOf([Theme]))
				RaisePropertyChanged(NameOf([Theme]))
			End If

			PropertyModified(NameOf([Theme]), old)
		End Set
	End Property

	Public ReadOnly Property [Theme_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([Theme]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([Theme]), "Theme")
			End If
		End Get
	End Property
	Public ReadOnly Property [Theme_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([Theme]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' In display mode a Theme of 0 hides the field. For example, a Theme
							' of 3 shows it, and in any other view mode it is shown regardless of
							' value.
							If [Theme] = 0 Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [Theme_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([Theme]))
			If userToolTip = "" Then userToolTip = "Enter " + "Theme"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength 255 is carried on the attribute; the setter itself does not check the length.
	''' </summary>
	<VSEditor("tblParameterPortal", "ReturnURL", MaxLength:=255)> _
	Public Property [ReturnURL]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(ReturnURL Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.ReturnURL
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			' A Nothing assignment is ignored entirely: the model keeps its value and neither a
			' notification nor PropertyModified is raised. To blank the field, assign an empty
			' string.
			If value IsNot Nothing Then
				Dim old = ItemModel.ReturnURL
				If ChangePropertyValue(ItemModel.ReturnURL, value, NameOf([ReturnURL]))
					RaisePropertyChanged(NameOf([ReturnURL]))
				End If

				PropertyModified(NameOf([ReturnURL]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [ReturnURL_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([ReturnURL]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([ReturnURL]), "Return URL")
			End If
		End Get
	End Property
	Public ReadOnly Property [ReturnURL_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([ReturnURL]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' VB string equality treats Nothing as equal to "", so in display mode
							' this field is hidden when it is either Nothing or empty.
							If [ReturnURL] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [ReturnURL_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([ReturnURL]))
			If userToolTip = "" Then userToolTip = "Enter " + "ReturnURL"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This is a text field with MaxLength 4000 in the attribute, using the same Nothing-ignoring
	''' setter as ReturnURL.
	''' </summary>
	<VSEditor("tblParameterPortal", "PrivacyText", MaxLength:=4000)> _
	Public Property [PrivacyText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(PrivacyText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.PrivacyText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.PrivacyText
				If ChangePropertyValue(ItemModel.PrivacyText, value, NameOf([PrivacyText]))
					RaisePropertyChanged(NameOf([PrivacyText]))
				End If

				PropertyModified(NameOf([PrivacyText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [PrivacyText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([PrivacyText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([PrivacyText]), "Privacy Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [PrivacyText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([PrivacyText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' In display mode the field is hidden when its text is empty or
							' Nothing; any non-empty text, even whitespace, shows it.
							If [PrivacyText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [PrivacyText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([PrivacyText]))
			If userToolTip = "" Then userToolTip = "Enter " + "PrivacyText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the ReturnURL pattern with MaxLength 255.
	''' </summary>
	<VSEditor("tblParameterPortal", "PrivacyURL", MaxLength:=255)> _
	Public Property [PrivacyURL]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(PrivacyURL Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.PrivacyURL
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.PrivacyURL
				If ChangePropertyValue(ItemModel.PrivacyURL, value, NameOf([PrivacyURL]))
					RaisePropertyChanged(NameOf([PrivacyURL]))
				End If

				PropertyModified(NameOf([PrivacyURL]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [PrivacyURL_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([PrivacyURL]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([PrivacyURL]), "Privacy URL")
			End If
		End Get
	End Property
	Public ReadOnly Property [PrivacyURL_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([PrivacyURL]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [PrivacyURL] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [PrivacyURL_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([PrivacyURL]))
			If userToolTip = "" Then userToolTip = "Enter " + "PrivacyURL"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "AgeOfResponsibilityText", MaxLength:=4000)> _
	Public Property [AgeOfResponsibilityText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(AgeOfResponsibilityText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.AgeOfResponsibilityText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.AgeOfResponsibilityText
				If ChangePropertyValue(ItemModel.AgeOfResponsibilityText, value, NameOf([AgeOfResponsibilityText]))
					RaisePropertyChanged(NameOf([AgeOfResponsibilityText]))
				End If

				PropertyModified(NameOf([AgeOfResponsibilityText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [AgeOfResponsibilityText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([AgeOfResponsibilityText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([AgeOfResponsibilityText]), "Age Of Responsibility Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [AgeOfResponsibilityText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([AgeOfResponsibilityText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [AgeOfResponsibilityText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [AgeOfResponsibilityText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([AgeOfResponsibilityText]))
			If userToolTip = "" Then userToolTip = "Enter " + "AgeOfResponsibilityText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "TitleText", MaxLength:=4000)> _
	Public Property [TitleText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(TitleText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.TitleText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.TitleText
				If ChangePropertyValue(ItemModel.TitleText, value, NameOf([TitleText]))
					RaisePropertyChanged(NameOf([TitleText]))
				End If

				PropertyModified(NameOf([TitleText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [TitleText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([TitleText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([TitleText]), "Title Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [TitleText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([TitleText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [TitleText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [TitleText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([TitleText]))
			If userToolTip = "" Then userToolTip = "Enter " + "TitleText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "HeaderBandText", MaxLength:=4000)> _
	Public Property [HeaderBandText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(HeaderBandText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.HeaderBandText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.HeaderBandText
				If ChangePropertyValue(ItemModel.HeaderBandText, value, NameOf([HeaderBandText]))
					RaisePropertyChanged(NameOf([HeaderBandText]))
				End If

				PropertyModified(NameOf([HeaderBandText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [HeaderBandText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([HeaderBandText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([HeaderBandText]), "Header Band Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [HeaderBandText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([HeaderBandText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [HeaderBandText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [HeaderBandText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([HeaderBandText]))
			If userToolTip = "" Then userToolTip = "Enter " + "HeaderBandText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "FooterBandText", MaxLength:=4000)> _
	Public Property [FooterBandText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(FooterBandText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.FooterBandText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.FooterBandText
				If ChangePropertyValue(ItemModel.FooterBandText, value, NameOf([FooterBandText]))
					RaisePropertyChanged(NameOf([FooterBandText]))
				End If

				PropertyModified(NameOf([FooterBandText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [FooterBandText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([FooterBandText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([FooterBandText]), "Footer Band Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [FooterBandText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([FooterBandText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [FooterBandText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [FooterBandText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([FooterBandText]))
			If userToolTip = "" Then userToolTip = "Enter " + "FooterBandText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This nullable ID field has no empty-text rule: an unset reference is represented by a Guid?
	''' without a value.
	''' </summary>
	<VSEditor("tblParameterPortal", "HeaderLogoImageMedia")> _
	Public Property [HeaderLogoImageMedia]() As Guid?
		Get
			If bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not ItemModel Is Nothing Then
					' Both branches return the model's nullable value; without a value, Nothing
					' yields an empty Guid?.
					If ItemModel.HeaderLogoImageMedia.HasValue
						Return ItemModel.HeaderLogoImageMedia
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As [Guid]?)
			' Unlike the text setters, Nothing is passed through here, so assigning Nothing clears
			' the reference in the model.
			Dim old = ItemModel.HeaderLogoImageMedia
			If ChangePropertyValue(ItemModel.HeaderLogoImageMedia, value, NameOf([HeaderLogoImageMedia]))
				RaisePropertyChanged(NameOf([HeaderLogoImageMedia]))
			End If

			PropertyModified(NameOf([HeaderLogoImageMedia]), old)
		End Set
	End Property

	Public ReadOnly Property [HeaderLogoImageMedia_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([HeaderLogoImageMedia]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([HeaderLogoImageMedia]), "Header Logo Image Media")
			End If
		End Get
	End Property
	''' <summary>
	''' The getter reports whether a header logo reference is present.
	''' </summary>
	Public Property [HeaderLogoImageMedia_IsChecked]() As Boolean
		Get
			Return [HeaderLogoImageMedia].HasValue
		End Get
		Set(ByVal value As Boolean)
			' old holds the previous HasValue so PropertyModified receives the checkbox's earlier
			' state, not the Guid.
			Dim old = [HeaderLogoImageMedia].HasValue
			If Not value Then
				[HeaderLogoImageMedia] = Nothing
			Else
				[HeaderLogoImageMedia] = Nothing
			End If

			' The Visible notification is raised because the display-mode visibility below depends
			' on HasValue.
			RaisePropertyChanged(NameOf([HeaderLogoImageMedia_IsChecked]))
			RaisePropertyChanged(NameOf([HeaderLogoImageMedia_Visible]))
			PropertyModified(NameOf([HeaderLogoImageMedia_IsChecked]), old)
		End Set
	End Property
	Public ReadOnly Property [HeaderLogoImageMedia_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([HeaderLogoImageMedia]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' In display mode the field is hidden while no reference is stored.
							If [HeaderLogoImageMedia].HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [HeaderLogoImageMedia_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([HeaderLogoImageMedia]))
			If userToolTip = "" Then userToolTip = "Enter " + "HeaderLogoImageMedia"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This mirrors HeaderLogoImageMedia for the footer logo reference.
	''' </summary>
	<VSEditor("tblParameterPortal", "FooterLogoImageMedia")> _
	Public Property [FooterLogoImageMedia]() As Guid?
		Get
			If bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not ItemModel Is Nothing Then
					If ItemModel.FooterLogoImageMedia.HasValue
						Return ItemModel.FooterLogoImageMedia
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As [Guid]?)
			Dim old = ItemModel.FooterLogoImageMedia
			If ChangePropertyValue(ItemModel.FooterLogoImageMedia, value, NameOf([FooterLogoImageMedia]))
				RaisePropertyChanged(NameOf([FooterLogoImageMedia]))
			End If

			PropertyModified(NameOf([FooterLogoImageMedia]), old)
		End Set
	End Property

	Public ReadOnly Property [FooterLogoImageMedia_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([FooterLogoImageMedia]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([FooterLogoImageMedia]), "Footer Logo Image Media")
			End If
		End Get
	End Property
	''' <summary>
	''' The getter is true exactly when a footer logo reference is present.
	''' </summary>
	Public Property [FooterLogoImageMedia_IsChecked]() As Boolean
		Get
			Return [FooterLogoImageMedia].HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim old = [FooterLogoImageMedia].HasValue
			If Not value Then
				[FooterLogoImageMedia] = Nothing
			Else
				[FooterLogoImageMedia] = Nothing
			End If

			' Both notifications follow the write so that bound checkbox and visibility states
			' re-read the new value.
			RaisePropertyChanged(NameOf([FooterLogoImageMedia_IsChecked]))
			RaisePropertyChanged(NameOf([FooterLogoImageMedia_Visible]))
			PropertyModified(NameOf([FooterLogoImageMedia_IsChecked]), old)
		End Set
	End Property
	Public ReadOnly Property [FooterLogoImageMedia_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([FooterLogoImageMedia]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [FooterLogoImageMedia].HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [FooterLogoImageMedia_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([FooterLogoImageMedia]))
			If userToolTip = "" Then userToolTip = "Enter " + "FooterLogoImageMedia"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "CompletionText", MaxLength:=4000)> _
	Public Property [CompletionText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(CompletionText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.CompletionText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.CompletionText
				If ChangePropertyValue(ItemModel.CompletionText, value, NameOf([CompletionText]))
					RaisePropertyChanged(NameOf([CompletionText]))
				End If

				PropertyModified(NameOf([CompletionText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [CompletionText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([CompletionText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([CompletionText]), "Completion Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [CompletionText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([CompletionText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [CompletionText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [CompletionText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([CompletionText]))
			If userToolTip = "" Then userToolTip = "Enter " + "CompletionText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "CheckoutText", MaxLength:=4000)> _
	Public Property [CheckoutText]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(CheckoutText Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.CheckoutText
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.CheckoutText
				If ChangePropertyValue(ItemModel.CheckoutText, value, NameOf([CheckoutText]))
					RaisePropertyChanged(NameOf([CheckoutText]))
				End If

				PropertyModified(NameOf([CheckoutText]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [CheckoutText_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([CheckoutText]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([CheckoutText]), "Checkout Text")
			End If
		End Get
	End Property
	Public ReadOnly Property [CheckoutText_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([CheckoutText]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [CheckoutText] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [CheckoutText_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([CheckoutText]))
			If userToolTip = "" Then userToolTip = "Enter " + "CheckoutText"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This stores the ID of the chosen form. The matching lookup entry, its description and its
	''' CSS are derived from this ID through DetailedMedicalForm_TortenixFormLK.
	''' </summary>
	<VSEditor("tblParameterPortal", "DetailedMedicalForm")> _
	Public Property [DetailedMedicalForm]() As Guid?
		Get
			If bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not ItemModel Is Nothing Then
					If ItemModel.DetailedMedicalForm.HasValue
						Return ItemModel.DetailedMedicalForm
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As [Guid]?)
			' Writing a new ID here does not clear the cached lookup entry; the lookup getter
			' notices the ID mismatch and searches again.
			Dim old = ItemModel.DetailedMedicalForm
			If ChangePropertyValue(ItemModel.DetailedMedicalForm, value, NameOf([DetailedMedicalForm]))
				RaisePropertyChanged(NameOf([DetailedMedicalForm]))
			End If

			PropertyModified(NameOf([DetailedMedicalForm]), old)
		End Set
	End Property

	Public ReadOnly Property [DetailedMedicalForm_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([DetailedMedicalForm]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([DetailedMedicalForm]), "Detailed Medical Form")
			End If
		End Get
	End Property
	''' <summary>
	''' Checking the box does not set an ID directly; it selects a lookup entry, and the lookup
	''' setter then writes the ID.
	''' </summary>
	Public Property [DetailedMedicalForm_IsChecked]() As Boolean
		Get
			Return [DetailedMedicalForm].HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim old = [DetailedMedicalForm].HasValue
			' Unchecking clears the stored ID, after which every derived DetailedMedicalForm_*
			' value reads as Nothing.
			If Not value Then
				[DetailedMedicalForm] = Nothing
			Else
				' This needs LoadLookups to have run first. Until then AvailableTortenixFormLK is
				' Nothing, and Count cannot be read. When no non-archived form exists, only a
				' message is shown and DetailedMedicalForm stays empty, so the checkbox reads back
				' as unchecked after the notifications below.
				If AvailableTortenixFormLK.Count = 0 Then
					DisplayMessage("Select " + [DetailedMedicalForm_Label], "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
				Else
					' The first non-archived form in lookup order becomes the default. For
					' example, with forms A (archived), B and C, the available list is B and C, so
					' B is chosen and DetailedMedicalForm becomes B's ID.
					[DetailedMedicalForm_TortenixFormLK] = AvailableTortenixFormLK(0)
					RaisePropertyChanged(NameOf([DetailedMedicalForm_TortenixFormLK]))
				End If
			End If

			' These notifications are raised on both paths, so after the empty-list message the
			' checkbox reads back unchecked.
			RaisePropertyChanged(NameOf([DetailedMedicalForm_IsChecked]))
			RaisePropertyChanged(NameOf([DetailedMedicalForm_Visible]))
			PropertyModified(NameOf([DetailedMedicalForm_IsChecked]), old)
		End Set
	End Property
	Public ReadOnly Property [DetailedMedicalForm_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([DetailedMedicalForm]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' In display mode the field is hidden until a form has been chosen.
							If [DetailedMedicalForm].HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [DetailedMedicalForm_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([DetailedMedicalForm]))
			If userToolTip = "" Then userToolTip = "Enter " + "DetailedMedicalForm"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the same text-field pattern with MaxLength 4000.
	''' </summary>
	<VSEditor("tblParameterPortal", "MedicalDisclaimer", MaxLength:=4000)> _
	Public Property [MedicalDisclaimer]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(MedicalDisclaimer Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.MedicalDisclaimer
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.MedicalDisclaimer
				If ChangePropertyValue(ItemModel.MedicalDisclaimer, value, NameOf([MedicalDisclaimer]))
					RaisePropertyChanged(NameOf([MedicalDisclaimer]))
				End If

				PropertyModified(NameOf([MedicalDisclaimer]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [MedicalDisclaimer_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([MedicalDisclaimer]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([MedicalDisclaimer]), "Medical Disclaimer")
			End If
		End Get
	End Property
	Public ReadOnly Property [MedicalDisclaimer_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([MedicalDisclaimer]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [MedicalDisclaimer] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [MedicalDisclaimer_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([MedicalDisclaimer]))
			If userToolTip = "" Then userToolTip = "Enter " + "MedicalDisclaimer"
			Return userToolTip
		End Get
	End Property

	''' <summary>
	''' This follows the ReturnURL pattern with MaxLength 255.
	''' </summary>
	<VSEditor("tblParameterPortal", "MedicalDisclaimerURL", MaxLength:=255)> _
	Public Property [MedicalDisclaimerURL]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(MedicalDisclaimerURL Value)"
			Else
				If Not ItemModel Is Nothing Then
					Return ItemModel.MedicalDisclaimerURL
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				Dim old = ItemModel.MedicalDisclaimerURL
				If ChangePropertyValue(ItemModel.MedicalDisclaimerURL, value, NameOf([MedicalDisclaimerURL]))
					RaisePropertyChanged(NameOf([MedicalDisclaimerURL]))
				End If

				PropertyModified(NameOf([MedicalDisclaimerURL]), old)
			End If
		End Set
	End Property

	Public ReadOnly Property [MedicalDisclaimerURL_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([MedicalDisclaimerURL]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString(NameOf([MedicalDisclaimerURL]), "Medical Disclaimer URL")
			End If
		End Get
	End Property
	Public ReadOnly Property [MedicalDisclaimerURL_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([MedicalDisclaimerURL]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							If [MedicalDisclaimerURL] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property [MedicalDisclaimerURL_ToolTip]() As String
		Get
			Dim userToolTip = UserDefinedToolTip(NameOf([MedicalDisclaimerURL]))
			If userToolTip = "" Then userToolTip = "Enter " + "MedicalDisclaimerURL"
			Return userToolTip
		End Get
	End Property						
	''' <summary>
	''' Any positive width from user code is used; zero or a negative value falls back to 800. For
	''' example, 0 gives 800 and 1024 gives 1024. The hook is called twice on the positive path.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth
			Else
				Return 800
			End If
		End Get
	End Property
	''' <summary>
	''' This is the same rule as FormWidth with a fallback of 300.
	''' </summary>
	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight
			Else
				Return 300
			End If
		End Get
	End Property
#Region "ViewModel Functions"

#Region "Constructors"

	''' <summary>
	''' The parameterless form is used by the design-mode factory, which assigns the model
	''' afterwards.
	''' </summary>
	Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' VB implicitly calls the parameterless base constructor before this body runs.
	''' </summary>
	Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		' Without an explicit view model, the parent record card also acts as the parent view
		' model.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			' CType throws InvalidCastException if the supplied view model does not implement
			' IUpdateableViewModel.
			Me.ParentViewModel = CType(ViewModel, IUpdateableViewModel)
		End If
	End Sub
#End Region
	''' <summary>
	''' This override is empty, so GetItem's call to it has no effect for this record type.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub
	''' <summary>
	''' The ID goes through the property setter, so it raises change notification and
	''' PropertyModified, and ItemModel must already exist.
	''' </summary>
	Public Overrides Sub SetRecordID(ByVal ID As Guid)
		[ParameterPortal] = ID
	End Sub
	''' <summary>
	''' This holds every form lookup entry, archived ones included. It is Nothing until LoadLookups
	''' runs, and an empty list if that load failed.
	''' </summary>
	Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)

	''' <summary>
	''' A new filtered list is built on each read, keeping only entries whose Archive is False. It
	''' is Nothing whenever the full list is Nothing.
	''' </summary>
	Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
		Get
			If Not TortenixFormLK Is Nothing Then
				Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property
	''' <summary>
	''' This caches the lookup entry that matches the stored DetailedMedicalForm ID, to avoid a
	''' linear search on every read.
	''' </summary>
	Private m_DetailedMedicalForm_TortenixFormLK As LKTortenixFormViewModel
	''' <summary>
	''' This resolves the stored ID to its lookup entry. It reads as Nothing when no ID is stored or
	''' the lookup list has not been loaded.
	''' </summary>
	Public Property [DetailedMedicalForm_TortenixFormLK]() As LKTortenixFormViewModel
		Get
			If [DetailedMedicalForm].HasValue Then
				If TortenixFormLK Is Nothing Then Return Nothing

				' The lookup entry is cached and searched again only when the cache is empty or
				' holds a different ID. The search covers the full TortenixFormLK list, archived
				' forms included, so a stored form that was later archived still resolves.
				If m_DetailedMedicalForm_TortenixFormLK Is Nothing OrElse m_DetailedMedicalForm_TortenixFormLK.[ID] <> [DetailedMedicalForm] Then
					' The search is linear over the full list and stops at the first entry whose
					' ID matches.
					For Each x In TortenixFormLK
						If x.[ID] = [DetailedMedicalForm] Then
							m_DetailedMedicalForm_TortenixFormLK = x
							Exit For
						End If
					Next
				End If
				Return m_DetailedMedicalForm_TortenixFormLK
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As LKTortenixFormViewModel)
			' The cache is replaced first, so a following read returns this entry without
			' searching.
			m_DetailedMedicalForm_TortenixFormLK = Value
			' Comparing an ID with an empty Guid? yields Nothing in VB, which If treats as False;
			' the HasValue test covers that case so a first selection is still written.
			If m_DetailedMedicalForm_TortenixFormLK IsNot Nothing AndAlso ([DetailedMedicalForm] <>
																		m_DetailedMedicalForm_TortenixFormLK.[ID] OrElse [DetailedMedicalForm].HasValue = False) Then
				[DetailedMedicalForm] = m_DetailedMedicalForm_TortenixFormLK.[ID]
				' Modified is set explicitly because the check above skips the write, and this
				' flag, when the same ID is reselected. Assigning Nothing only clears the cache
				' and leaves the stored ID in place.
				Me.Modified = True
			End If
		End Set
	End Property
	''' <summary>
	''' The name is derived through the lookup entry, so it stays Nothing until both a form ID and
	''' the lookup list are present.
	''' </summary>
	Public ReadOnly Property [DetailedMedicalForm_DisplayName]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			Else
				Dim model = [DetailedMedicalForm_TortenixFormLK]
				If model Is Nothing Then Return Nothing
				Return model.DisplayName
			End If
		End Get
	End Property
	''' <summary>
	''' This is read-only and comes from the resolved form. The attribute names the form table's
	''' description column with MaxLength 100.
	''' </summary>
	<VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
	Public ReadOnly Property [DetailedMedicalForm_TortenixFormDsc]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(TortenixFormDsc Value)"
			Else
				Dim model = [DetailedMedicalForm_TortenixFormLK]
				If model Is Nothing Then Return Nothing
				Return model.TortenixFormDsc
			End If
		End Get
	End Property

	Public ReadOnly Property [DetailedMedicalForm_TortenixFormDsc_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([DetailedMedicalForm_TortenixFormDsc]), tmpString) Then
				Return tmpString
			Else
				' The user override is looked up under this property's full name, but the default
				' text is keyed by the bare column name "TortenixFormDsc".
				Return EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
			End If
		End Get
	End Property

	Public ReadOnly Property [DetailedMedicalForm_TortenixFormDsc_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([DetailedMedicalForm_TortenixFormDsc]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' With no selected form the description is Nothing, which equals ""
							' here, so display mode hides it.
							If [DetailedMedicalForm_TortenixFormDsc] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' This is the resolved form's CSS, read-only, with MaxLength 10000 carried on the attribute.
	''' </summary>
	<VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
	Public ReadOnly Property [DetailedMedicalForm_TortenixFormCSS]() As String
		Get
			If bootstrapper.isDesignMode Then
				Return "(TortenixFormCSS Value)"
			Else
				Dim model = [DetailedMedicalForm_TortenixFormLK]
				If model Is Nothing Then Return Nothing
				Return model.TortenixFormCSS
			End If
		End Get
	End Property

	Public ReadOnly Property [DetailedMedicalForm_TortenixFormCSS_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([DetailedMedicalForm_TortenixFormCSS]), tmpString) Then
				Return tmpString
			Else
				' As with the description label, the text key is the bare column name rather than
				' this property's name.
				Return EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
			End If
		End Get
	End Property

	Public ReadOnly Property [DetailedMedicalForm_TortenixFormCSS_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([DetailedMedicalForm_TortenixFormCSS]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							' In display mode the CSS field is hidden when no form is selected or
							' the form has no CSS.
							If [DetailedMedicalForm_TortenixFormCSS] = CType("", string) Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' This is the Archive flag of the resolved form.
	''' </summary>
	<VSEditor("tblTortenixForm", "Archive")>
	Public ReadOnly Property [DetailedMedicalForm_Archive]() As Boolean
		Get
			If bootstrapper.isDesignMode Then
				Return False
			Else
				Dim model = [DetailedMedicalForm_TortenixFormLK]
				' Nothing converted to Boolean is False, so no selected form reads as not
				' archived.
				If model Is Nothing Then Return Nothing
				Return model.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property [DetailedMedicalForm_Archive_Label]() As String
		Get
			Dim tmpString As String = ""
			If UserGetLabelDsc(NameOf([DetailedMedicalForm_Archive]), tmpString) Then
				Return tmpString
			Else
				Return EnsembleViewModel.GetTextString("Archive", "Archive")
			End If
		End Get
	End Property

	''' <summary>
	''' Unlike the other derived fields, this one stays visible in display mode under
	''' VisibilityDefault, whatever its value.
	''' </summary>
	Public ReadOnly Property [DetailedMedicalForm_Archive_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf([DetailedMedicalForm_Archive]))
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityTrue
					Return True
				Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.VMDisplay

							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
#Region "ViewModel Loading"

#End Region
	''' <summary>
	''' Each read builds a fresh instance with an empty model, giving the designer something to bind
	''' to without a server call.
	''' </summary>
	Public Shared ReadOnly Property [ParameterPortalViewModel_DesignMode]() As ParameterPortalViewModel
		Get
			Dim vm As New ParameterPortalViewModel
			Dim item As New ParameterPortalModel
			vm.ItemModelBase = item
			Return vm
		End Get
	End Property
	''' <summary>
	''' The ID is stored before delegating, and the other GetItem overload uses it only in its
	''' not-found message.
	''' </summary>
	Public Overrides Async Function GetItem([ID] As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, nothing is fetched and an empty reply is returned without
		' touching the current model.
		If Not Me.UpdateRequired Then
			Return New ServerReplyContext
		End If

		Dim x = Me.LookupsLoaded
		' Lookups are loaded before the model so that the form list is in place when the new
		' model's bindings resolve DetailedMedicalForm.
		LookupsLoaded = Await LoadLookups()
		Dim reply As ServerModelReplyContext(Of ParameterPortalModel)
		BeforeGetItem()
		Using proxy As New ParameterPortalProxy
			' The request passes no ID. The record returned is whatever GetParameterPortalAsync
			' yields for False.
			reply = Await proxy.GetParameterPortalAsync(False)
			If reply.Success() Then
				' A successful call with no model is turned into a failure carrying a not-found
				' error, and the current ItemModel is left unchanged.
				If reply.Model Is Nothing Then
					reply.ResultInformation = ""
					reply.Success = False
					reply.ErrorContext = New ErrorContext(String.Format("ParameterPortal with ID {0} not found", Me.ID), "", "")
					Return reply.ToServerReplyContext
				End If
				' The new model is swapped in before the after-load hook and the notifications, so
				' both see the loaded values.
				Me.ItemModel = reply.Model
				LoadLinkedTables()
				AfterGetItem()
				RaisePropertyChanged("")
				' Modified is cleared last, so the freshly loaded record starts out unchanged.
				Modified = False
			End If
		End Using
		Return reply.ToServerReplyContext()
	End Function
	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		' The lookup row is fetched only once; a view model that already has one returns an empty
		' reply.
		If Not Me.LKViewModel Is Nothing Then Return New ServerReplyContext
		Dim replyList As ServerModelListReplyContext(Of LKPupilModel)
		Using proxy As New PupilProxy
			' The lookup is queried with this record's ID through PupilProxy.
			replyList = Await proxy.PupilLookupByPupilIDAsync(Me.ID)

			If replyList.Success() Then
				' Only the first returned element is used; a successful reply with an empty list
				' would make this index throw.
				Me.LKViewModel = CType(CObj(replyList.ModelList(0)), ILKBaseViewModel)
				Await LoadLookups()
			End If
		End Using
		Return replyList
	End Function
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		' OKToSave gates everything: on failure its reply is returned and no screen update is
		' started.
		Dim reply As ServerReplyContext = OKToSave()
		If reply.Success Then
			' StartScreenUpdate is paired with EndScreenUpdate below, which runs whether or not
			' the user hooks or the update succeed, unless one of them throws.
			StartScreenUpdate("Updating " + ItemTypeDsc)
			reply = Await BeforeUpdateUserCode()
			If reply.Success() Then
				Using Proxy As New ParameterPortalProxy
					' An unchanged model skips the server call, and the reply from
					' BeforeUpdateUserCode is returned with Modified left as it was.
					If ItemModel.IsAddedOrModifiedOrDeleted Then
						' The stage count is raised before the call and the progress count after
						' it, so progress reaches the stage count once the update returns.
						UpdateStages += 1
						reply = Await Proxy.UpdateParameterPortalAsync(ItemModel)
						UpdateProgress += 1
						If reply.Success() Then
							reply = Await AfterUpdateUserCode()
							If reply.Success() Then
								' Modified is cleared only when both the server update and
								' AfterUpdateUserCode succeed.
								Modified = False
							End If
						End If
					End If
				End Using
			End If
			EndScreenUpdate()
		End If
		Return reply
	End Function
	''' <summary>
	''' This loads the form lookup once per instance. Later calls return True immediately, and even
	''' a failed load still returns True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		If Not LookupsLoaded Then
			' The flag is set before the await, so a second call made while the load is in flight
			' does not start another request.
			LookupsLoaded = True
			Using proxy As New TortenixFormProxy
			' ConfigureAwait(False) lets the rest of this method, including the notifications
			' below, continue on a thread-pool thread rather than the caller's context.
			Dim replyList As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await proxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
			Dim list As New List(Of LKTortenixFormViewModel)
			If replyList.Success() Then
				' Each model is wrapped in a lookup view model, keeping the server's order, which
				' decides the default form chosen by DetailedMedicalForm_IsChecked.
				For Each item In replyList.ModelList
					list.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = item})
				Next
				' The list is replaced as a whole, but the cached DetailedMedicalForm entry is not
				' reset; the getter searches again only when the stored ID differs from the cache.
				TortenixFormLK = list
			Else
				' A failed load leaves an empty list rather than Nothing.
				' AvailableTortenixFormLK.Count then works, and checking DetailedMedicalForm shows
				' the "no forms" message.
				TortenixFormLK = New List(Of LKTortenixFormViewModel)
			End If
			End Using
			' These notifications make bound lists and the selected form's name re-read now that
			' lookup data exists.
			RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
			RaisePropertyChanged("TortenixForm_DisplayName")
			RaisePropertyChanged(NameOf([DetailedMedicalForm_DisplayName]))
		End If
		Return True
	End Function
#End Region
End Class
