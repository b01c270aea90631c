' Exposes fields of the pupil selected on a RequestConnectionViewModel as read-only properties for
' display. Each value property reads PupilID_PupilLK into a local and returns the matching member
' of that LKPupilViewModel. In design mode it returns a fixed placeholder instead, and when no
' pupil is loaded it returns Nothing or the type's default. Each field also has a _Label property
' and a _Visible property, and date fields have a _Formatted property. Labels ask UserGetLabelDsc
' for an override before falling back to XperiosLanguage, and visibility asks
' UserCodeCheckVisibility before looking at ViewMode. Nothing is cached, so every read goes back
' through PupilID_PupilLK and follows the current pupil.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class RequestConnectionViewModel

	'Muppet Generated Code:Begin
	#Region "Muppet Field Aliases"

#Region "PupilID_County"
	''' <summary>
	''' The attribute names table tblContact, column County and a 50-character limit. The getter
	''' copies PupilID_PupilLK into a local, so the lookup getter runs once per read rather than
	''' once for the test and again for the value.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "County", MaxLength:=50)>
	Public Overloads ReadOnly Property PupilID_County As String
		Get
			' In design mode the getter returns marker text and never touches the lookup, so the
			' view can render without a loaded pupil.
			If Bootstrapper.IsDesignMode = True Then
				Return "(County Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			' With no pupil the result is Nothing, and the _Visible property below counts that as
			' empty in Read mode.
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.County
			End If
		End Get
	End Property

	''' <summary>
	''' The label comes from a per-field override keyed by the full property name "PupilID_County",
	''' otherwise from the language string "County" with English default "County".
	''' </summary>
	Public ReadOnly Property PupilID_County_Label() As String
		Get
			Dim temp As String = ""
			' The Then branch is empty on purpose. A True result returns temp exactly as
			' UserGetLabelDsc left it, and only a False result replaces it with the language
			' lookup.
			If Me.UserGetLabelDsc("PupilID_County", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' Visibility is settled in a fixed order. An explicit Hide or Show from
	''' UserCodeCheckVisibility always wins, and ViewMode is consulted only when the answer is
	''' Notspecified.
	''' </summary>
	Public ReadOnly Property PupilID_County_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' In Visual Basic, comparing Nothing = "" gives True, so both a
							' missing pupil and a blank county hide the field in Read mode. For
							' example, County "Kent" gives False here and the field is shown,
							' while Nothing is hidden.
							If Me.PupilID_County = "" Then
								Return False
							Else
								Return True
							End If
						' Edit and ReadOnly modes show the field even when it is blank, so an
						' empty value still has a visible place on the form.
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					' This is reached only when ViewMode is none of Read, Edit or ReadOnly, and
					' such modes show the field.
					Return True
				' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
				' field.
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_PostCode"
	''' <summary>
	''' This follows the same pattern as County, reading tblContact.PostCode with a 10-character
	''' limit from the current pupil lookup.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public Overloads ReadOnly Property PupilID_PostCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(PostCode Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				' Returning Nothing rather than "" when there is no pupil still hides the field in
				' Read mode, because of how Visual Basic compares strings.
				Return Nothing
			Else
				Return LK_Value.PostCode
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_PostCode", temp) Then
			Else
				' The language key is "PostCode" and the English fallback adds a space, giving
				' "Post Code".
				temp = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' The order is override, then ViewMode. For example, with Notspecified, Read mode and post
	''' code "AB1 2CD", the comparison with "" is False and the property returns True.
	''' </summary>
	Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							If Me.PupilID_PostCode = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_CountryCode"
	''' <summary>
	''' CountryCode is limited to 3 characters and comes from tblContact through the same lookup.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public Overloads ReadOnly Property PupilID_CountryCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(CountryCode Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.CountryCode
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_CountryCode", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
		Get
			' A Hide returned for "PupilID_CountryCode" applies whatever the mode or value, so a
			' country code that is present is still hidden.
			Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' Read mode hides a null or zero-length code, but a code of spaces is
							' not equal to "" and stays visible.
							If Me.PupilID_CountryCode = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_Email"
	''' <summary>
	''' Email allows up to 100 characters. Each read goes back to PupilID_PupilLK, so changing the
	''' selected pupil changes this value without any refresh code here.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
	Public Overloads ReadOnly Property PupilID_Email As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(Email Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.Email
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_Email", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' Email follows the same visibility rules as County. In Read mode it is hidden when the pupil
	''' has no email address or when no pupil is loaded.
	''' </summary>
	Public ReadOnly Property PupilID_Email_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							If Me.PupilID_Email = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_Mobile1"
	''' <summary>
	''' Mobile1 reads tblContact.Mobile1, limited to 20 characters. Design mode shows "(Mobile1
	''' Value)".
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public Overloads ReadOnly Property PupilID_Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(Mobile1 Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.Mobile1
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_Mobile1", temp) Then
			Else
				' The English fallback label "Mobile 1" is used only when UserGetLabelDsc returns
				' False for "PupilID_Mobile1".
				temp = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' A blank Mobile1 is hidden only in Read mode, while Edit and ReadOnly
							' keep it on screen.
							If Me.PupilID_Mobile1 = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_LandLine1"
	''' <summary>
	''' LandLine1 shares the 20-character limit and lookup path of Mobile1.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public Overloads ReadOnly Property PupilID_LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(LandLine1 Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.LandLine1
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_LandLine1", temp) Then
			Else
				' The override key is the full property name, while the language key "LandLine1"
				' drops the PupilID_ prefix.
				temp = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' LandLine1 is hidden in Read mode when no pupil is loaded or when the
							' pupil's value is an empty string.
							If Me.PupilID_LandLine1 = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ZendevioContactID"
	''' <summary>
	''' This value is a nullable Guid. Design mode returns a fixed Guid produced by Guid.Parse
	''' rather than marker text, because a string cannot be returned here.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "ZendevioContactID")>
	Public Overloads ReadOnly Property PupilID_ZendevioContactID As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				' With no pupil the Guid? has no value, which is the same result as a pupil with
				' no stored ID.
				Return Nothing
			Else
				Return LK_Value.ZendevioContactID
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_ZendevioContactID", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' A nullable Guid cannot be compared with "", so Read mode tests Is
							' Nothing instead. It hides the field when there is no pupil or no ID.
							If Me.PupilID_ZendevioContactID Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_BlockAllCommunication"
	''' <summary>
	''' This is a Boolean from tblContact. Design mode returns False.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblContact", "BlockAllCommunication")>
	Public Overloads ReadOnly Property PupilID_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return False
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				' Returning Nothing from a Boolean property yields False in Visual Basic, so "no
				' pupil" cannot be told apart from a pupil whose flag is off.
				Return Nothing
			Else
				Return LK_Value.BlockAllCommunication
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_BlockAllCommunication", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' For this Boolean, Notspecified shows the field in every ViewMode. A Boolean always has a
	''' value, so there is no empty check like the one used for string fields.
	''' </summary>
	Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

	''' <summary>
	''' The label and visibility are keyed on "PupilID_Archive", and the language key "Archive" is
	''' the fallback.
	''' </summary>
	Public ReadOnly Property PupilID_Archive_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_Archive", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' With Notspecified, PupilID_Archive is visible in every mode, and only an explicit Hide or an
	''' unrecognised enum value hides it.
	''' </summary>
	Public ReadOnly Property PupilID_Archive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#Region "PupilID_Contact2IncludeInCorrespondence"
	''' <summary>
	''' Unlike the fields above, this flag maps to tblPupil rather than tblContact, yet it is still
	''' read from the same LKPupilViewModel.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
	Public Overloads ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return False
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				' With no pupil this returns False, because Nothing converts to the Boolean
				' default.
				Return Nothing
			Else
				Return LK_Value.Contact2IncludeInCorrespondence
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' Like other Boolean fields, it shows in every mode unless UserCodeCheckVisibility returns
	''' Hide or a value that is not handled.
	''' </summary>
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_MatureStudent"
	''' <summary>
	''' MatureStudent is read from tblPupil. Both design mode and the no-pupil case return False.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "MatureStudent")>
	Public Overloads ReadOnly Property PupilID_MatureStudent As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return False
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.MatureStudent
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_MatureStudent", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Visible() As Boolean
		Get
			' Any ViewMode shows MatureStudent under Notspecified, so a False value is displayed
			' rather than hidden.
			Select Case Me.UserCodeCheckVisibility("PupilID_MatureStudent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_Pronouns"
	''' <summary>
	''' Pronouns is a tblPupil string capped at 30 characters. Design mode shows "(Pronouns Value)".
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
	Public Overloads ReadOnly Property PupilID_Pronouns As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(Pronouns Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.Pronouns
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Pronouns_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_Pronouns", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' Pronouns follows the string rule. Override first, then in Read mode a Nothing or "" value is
	''' hidden, and in Edit or ReadOnly it is shown.
	''' </summary>
	Public ReadOnly Property PupilID_Pronouns_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							If Me.PupilID_Pronouns = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_GenderSelfIdentify"
	''' <summary>
	''' GenderSelfIdentify is a 30-character tblPupil string read through the pupil lookup.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
	Public Overloads ReadOnly Property PupilID_GenderSelfIdentify As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(GenderSelfIdentify Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.GenderSelfIdentify
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", temp) Then
			Else
				' The English fallback splits the key into words, giving "Gender Self Identify".
				temp = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_GenderSelfIdentify_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' Read mode hides GenderSelfIdentify when it is null or empty. For
							' example, "Prefer not to say" is non-empty and stays visible.
							If Me.PupilID_GenderSelfIdentify = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_EthnicitySelfIdentify"
	''' <summary>
	''' EthnicitySelfIdentify mirrors GenderSelfIdentify, with the same 30-character limit and the
	''' same tblPupil source.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
	Public Overloads ReadOnly Property PupilID_EthnicitySelfIdentify As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(EthnicitySelfIdentify Value)"
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.EthnicitySelfIdentify
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' A missing pupil or an empty string hides EthnicitySelfIdentify only
							' in Read mode.
							If Me.PupilID_EthnicitySelfIdentify = "" Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_FSM"
	''' <summary>
	''' PupilID_FSM is a tblPupil Boolean. False is returned both in design mode and when no pupil
	''' is loaded.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "FSM")>
	Public Overloads ReadOnly Property PupilID_FSM As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return False
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.FSM
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_FSM", temp) Then
			Else
				' The language key and the English default are both "FSM", so the fallback label
				' is the same text.
				temp = XperiosLanguage.GetLanguageString("FSM", "FSM")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_FSM_Visible() As Boolean
		Get
			' Under Notspecified the flag is shown in all modes, as with the other Boolean fields.
			Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_PupilPremium"
	''' <summary>
	''' PupilPremium is a tblPupil Boolean with the same design-mode and no-pupil result of False.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "PupilPremium")>
	Public Overloads ReadOnly Property PupilID_PupilPremium As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return False
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.PupilPremium
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_PupilPremium", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilPremium_Visible() As Boolean
		Get
			' An override of Show or Hide decides outright. Otherwise the field is always visible.
			Select Case Me.UserCodeCheckVisibility("PupilID_PupilPremium")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ConsentDate1"
	''' <summary>
	''' ConsentDate1 is a nullable Date. Design mode returns a fixed date parsed by CDate, so the
	''' _Formatted property has something to show.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate1")>
	Public Overloads ReadOnly Property PupilID_ConsentDate1 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				' With no pupil the Date? is empty, so the _Formatted property returns "" and Read
				' mode hides the field.
				Return Nothing
			Else
				Return LK_Value.ConsentDate1
			End If
		End Get
	End Property

	''' <summary>
	''' Formatting first asks UserGetFormattedValue for an override. Otherwise it formats with
	''' pattern dd-MMM-yy in the current UI culture, so 5 March 2021 becomes "05-Mar-21" under an
	''' English culture.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate1_Formatted() As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("PupilID_ConsentDate1", Result) Then
			Else
				' The HasValue check leaves Result as "" when there is no date, so the text is
				' never formatted from an empty value.
				If Me.PupilID_ConsentDate1.HasValue Then
					Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
				End If
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_ConsentDate1", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
			End If
			Return temp
		End Get
	End Property

	''' <summary>
	''' Date visibility tests Is Nothing rather than "". In Read mode the field is hidden when the
	''' date has no value, and in Edit or ReadOnly it is always shown.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							If Me.PupilID_ConsentDate1 Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ConsentDate2"
	''' <summary>
	''' ConsentDate2 is read from tblPupil through the same lookup as ConsentDate1, with the same
	''' placeholder date in design mode.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate2")>
	Public Overloads ReadOnly Property PupilID_ConsentDate2 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.ConsentDate2
			End If
		End Get
	End Property

	''' <summary>
	''' The override key is "PupilID_ConsentDate2". Without an override the design-mode date is
	''' shown as "01-Jan-00" under an English culture.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate2_Formatted() As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("PupilID_ConsentDate2", Result) Then
			Else
				If Me.PupilID_ConsentDate2.HasValue Then
					Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
				End If
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_ConsentDate2", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate2_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' A missing pupil and an unset ConsentDate2 both hide the field in
							' Read mode.
							If Me.PupilID_ConsentDate2 Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ConsentDate3"
	''' <summary>
	''' ConsentDate3 follows the same pattern as the other consent dates.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate3")>
	Public Overloads ReadOnly Property PupilID_ConsentDate3 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.ConsentDate3
			End If
		End Get
	End Property

	''' <summary>
	''' Only the property read changes from ConsentDate1. The culture comes from the current thread,
	''' so the month abbreviation follows the UI language.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate3_Formatted() As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("PupilID_ConsentDate3", Result) Then
			Else
				If Me.PupilID_ConsentDate3.HasValue Then
					Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
				End If
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_ConsentDate3", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' Read mode hides ConsentDate3 when no date is stored.
							If Me.PupilID_ConsentDate3 Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ConsentDate4"
	''' <summary>
	''' ConsentDate4 follows the same pattern, reading the pupil lookup on each access.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate4")>
	Public Overloads ReadOnly Property PupilID_ConsentDate4 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.ConsentDate4
			End If
		End Get
	End Property

	''' <summary>
	''' An override from UserGetFormattedValue replaces the dd-MMM-yy text completely, including
	''' when the date has no value.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
		Get
			Dim Result As String = ""
			If Me.UserGetFormattedValue("PupilID_ConsentDate4", Result) Then
			Else
				If Me.PupilID_ConsentDate4.HasValue Then
					Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
				End If
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Label() As String
		Get
			Dim temp As String = ""
			If Me.UserGetLabelDsc("PupilID_ConsentDate4", temp) Then
			Else
				temp = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
			End If
			Return temp
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewMode.Read
							' With no value, ConsentDate4 is hidden in Read mode and shown in Edit
							' and ReadOnly.
							If Me.PupilID_ConsentDate4 Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case ViewMode.Edit, ViewMode.ReadOnly
							Return True
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "PupilID_ConsentDate5"
	''' <summary>
	''' ConsentDate5 returns the same fixed design-mode date and an empty Date? when no pupil is
	''' loaded.
	''' </summary>
	<Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate5")>
	Public Overloads ReadOnly Property PupilID_ConsentDate5 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			End If
			Dim LK_Value As LKPupilViewModel = Me.PupilID_PupilLK
			If LK_Value Is Nothing Then
				Return Nothing
			Else
				Return LK_Value.ConsentDate5
			End If
		End Get
	End Property

	#End Region

#End Region
	'Muppet Generated Code:End

End Class
