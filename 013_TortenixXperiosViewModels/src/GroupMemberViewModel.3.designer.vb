Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class GroupMemberViewModel
	Inherits PupilActivityViewModel

#Region "PupilID_EducationEstablishment,tblPupil.EducationEstablishment,FK-LKPupil:PupilID_PupilLK-EducationEstablishment"
	Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_EducationEstablishment = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_ContactShareInfoQuestionDate,tblPupil.ContactShareInfoQuestionDate,FK-LKPupil:PupilID_PupilLK-ContactShareInfoQuestionDate"
	<VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return PupilID_PupilLK?.ContactShareInfoQuestionDate
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
		Get
			Dim ReturnValue As String = ""

			Dim PopulatedByUserCode As Boolean = UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", ReturnValue)
			If PopulatedByUserCode = False Then
				If PupilID_ContactShareInfoQuestionDate.HasValue = True Then
					ReturnValue = CDate(PupilID_ContactShareInfoQuestionDate).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
				End If
			End If

			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_ContactShareInfoQuestionDate.HasValue = False Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Contact1ShareInfoAllowed,tblPupil.Contact1ShareInfoAllowed,FK-LKPupil:PupilID_PupilLK-Contact1ShareInfoAllowed"
	<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Contact2ShareInfoAllowed,tblPupil.Contact2ShareInfoAllowed,FK-LKPupil:PupilID_PupilLK-Contact2ShareInfoAllowed"
	<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_NationalityCode,tblPupil.NationalityCode,FK-LKPupil:PupilID_PupilLK-NationalityCode"
	<VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_NationalityCode() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
			Return PupilID_PupilLK?.NationalityCode
		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_NationalityCode", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_NationalityCode = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_EthnicGroup,tblPupil.EthnicGroup,FK-LKPupil:PupilID_PupilLK-EthnicGroup"
	<VSEditor("tblPupil", "EthnicGroup")>
	Public ReadOnly Property PupilID_EthnicGroup() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.EthnicGroup
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_EthnicGroup", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_EthnicGroup.HasValue = False Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_DOB,tblPupil.DOB,FK-LKPupil:PupilID_PupilLK-DOB"
	<VSEditor("tblPupil", "DOB")>
	Public ReadOnly Property PupilID_DOB() As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return PupilID_PupilLK?.DOB
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Formatted() As String
		Get
			Dim ReturnValue As String = ""

			Dim PopulatedByUserCode As Boolean = UserGetFormattedValue("PupilID_DOB", ReturnValue)
			If PopulatedByUserCode = False Then
				If PupilID_DOB.HasValue = True Then
					ReturnValue = CDate(PupilID_DOB).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
				End If
			End If

			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_DOB", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DOB")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_DOB.HasValue = False Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Gender,tblPupil.Gender,FK-LKPupil:PupilID_PupilLK-Gender"
	<VSEditor("tblPupil", "Gender")>
	Public ReadOnly Property PupilID_Gender() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PupilID_PupilLK?.Gender
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Gender", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Gender", "Gender")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Gender")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_Gender.HasValue = False Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_FirstName,tblContact.FirstName,FK-LKPupil:PupilID_PupilLK-FirstName"
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property PupilID_FirstName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			Return PupilID_PupilLK?.FirstName
		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_FirstName", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FirstName")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_FirstName = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_AddressLine1,tblContact.AddressLine1,FK-LKPupil:PupilID_PupilLK-AddressLine1"
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
			Return PupilID_PupilLK?.AddressLine1
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_AddressLine1", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_AddressLine1 = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_AddressLine2,tblContact.AddressLine2,FK-LKPupil:PupilID_PupilLK-AddressLine2"
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine2() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
			Return PupilID_PupilLK?.AddressLine2
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_AddressLine2", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_AddressLine2 = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Town,tblContact.Town,FK-LKPupil:PupilID_PupilLK-Town"
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property PupilID_Town() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Town Value)"
			Return PupilID_PupilLK?.Town
		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Town", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Town", "Town")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Town")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_Town = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_County,tblContact.County,FK-LKPupil:PupilID_PupilLK-County"
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property PupilID_County() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(County Value)"
			Return PupilID_PupilLK?.County
		End Get
	End Property

	Public ReadOnly Property PupilID_County_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_County", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("County", "County")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_County_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_County")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_County = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_PostCode,tblContact.PostCode,FK-LKPupil:PupilID_PupilLK-PostCode"
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property PupilID_PostCode() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
			Return PupilID_PupilLK?.PostCode
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_PostCode", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PostCode")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_PostCode = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_CountryCode,tblContact.CountryCode,FK-LKPupil:PupilID_PupilLK-CountryCode"
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_CountryCode() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
			Return PupilID_PupilLK?.CountryCode
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_CountryCode", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_CountryCode")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_CountryCode = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Email,tblContact.Email,FK-LKPupil:PupilID_PupilLK-Email"
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property PupilID_Email() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			Return PupilID_PupilLK?.Email
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Email", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Email", "Email")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Email")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_Email = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_Mobile1,tblContact.Mobile1,FK-LKPupil:PupilID_PupilLK-Mobile1"
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property PupilID_Mobile1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
			Return PupilID_PupilLK?.Mobile1
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_Mobile1", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Mobile1")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_Mobile1 = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

#Region "PupilID_LandLine1,tblContact.LandLine1,FK-LKPupil:PupilID_PupilLK-LandLine1"
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property PupilID_LandLine1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
			Return PupilID_PupilLK?.LandLine1
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Label() As String
		Get
			Dim ReturnValue As String = ""
			Dim PopulatedByUserCode As Boolean = UserGetLabelDsc("PupilID_LandLine1", ReturnValue)
			If PopulatedByUserCode = False Then ReturnValue = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LandLine1")
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Auto
					If ViewMode = ViewModeEnum.View Then
						If PupilID_LandLine1 = "" Then Return False
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

#End Region

End Class
