' Presents pupil details, taken from the lookup view model in PupilID_PupilLK, as read-only
' bindable properties. Each field comes as a group: a value, sometimes a formatted text, a label
' and a visibility flag. Value getters return a placeholder in design mode, and at run time return
' Nothing or False when the lookup is absent. Labels and visibility first ask base-class hooks
' keyed by the property name and fall back to built-in rules only when the hook declines. No state
' is stored here, so every getter recomputes from PupilID_PupilLK, ViewMode and those hooks each
' time a binding reads it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class StudyMemberViewModel
	Inherits PupilActivityViewModel
	Implements ITaskPanelViewModel


#Region " Pupil Fields "

	''' <summary>
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
	Public ReadOnly Property PupilID_EducationEstablishment() As String
		Get
			' The lookup is read once into a local so that the null-conditional below tests and
			' dereferences the same instance; it is read again on every get of this property.
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' In design mode a bracketed placeholder is returned, which is non-empty, so the
			' read-only visibility test shows the field in the designer. At run time a missing
			' lookup yields Nothing through ?. instead of throwing.
			Return If(Bootstrapper.IsDesignMode, "(EducationEstablishment Value)", oViewModel?.EducationEstablishment)
		End Get
	End Property

	Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
		Get
			Dim strResult As String = ""
			' UserGetLabelDsc gets the first chance to supply the caption in strResult. Only when
			' it returns False is the caption taken from the language lookup, with the English
			' text passed as the second argument.
			If Not MyBase.UserGetLabelDsc("PupilID_EducationEstablishment", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
			End If
			Return strResult

		End Get
	End Property

	''' <summary>
	''' Visibility resolves in two stages. An explicit True or False from UserCodeCheckVisibility
	''' wins outright, and only NotSet falls through to the view-mode rule below.
	''' </summary>
	Readonly Property PupilID_EducationEstablishment_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_EducationEstablishment")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' VB's = on strings treats Nothing as equal to "", so a missing lookup
							' and an empty establishment both hide the field. Worked case: lookup
							' is Nothing, so the value is Nothing, Nothing = "" is True, and the
							' result is False.
							If Me.PupilID_EducationEstablishment = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							' Outside read-only mode the field stays visible even when its value
							' is empty.
							Return True
					End Select
				Case Else
					' Any CheckVisibilityEnum value other than the three handled above hides the
					' field, so an unrecognised result defaults to hidden.
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As DateTime?
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' The design-mode check comes before the lookup is used, so the designer always gets a
			' non-null date to format.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' Returns Nothing either when the lookup is absent or when its date is unset; callers
			' can only tell there is no value by testing Is Nothing.
			Return oViewModel?.ContactShareInfoQuestionDate
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
		Get
			Dim strResult As String = ""
			'check GetFormattedValue flags
			If Not MyBase.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strResult) Then
				' A null date leaves strResult as "", so the bound text is blank rather than
				' showing a formatted default DateTime.
				If Not Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
					' The pattern gives a two-digit day, the current UI culture's month
					' abbreviation and a two-digit year, so the month text follows the UI
					' language. The boxed nullable passes its DateTime to String.Format.
					strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
				End If
			End If

			Return strResult
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
		Get
			' The same two-stage rule as the text fields applies here, but emptiness is tested by
			' Is Nothing because the value is a nullable date.
			Select Case MyBase.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' Any stored date keeps the field visible in read-only mode; only an
							' absent date or an absent lookup hides it.
							If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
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
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Defaulting happens in two layers. Design mode returns False. At run time the
			' null-conditional yields a Boolean? that the inner If turns into False when the
			' lookup is Nothing, so an absent pupil reads the same as an explicit False.
			Return If(Bootstrapper.IsDesignMode, False, If(oViewModel?.Contact1ShareInfoAllowed, False))
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strResult) Then
				' When no user label is supplied, the caption comes from the language key
				' "Contact1ShareInfoAllowed", with the second argument as its default text.
				strResult = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
			End If
			Return strResult

		End Get
	End Property

	''' <summary>
	''' Unlike the text and date fields, NotSet yields True in both view-mode branches. A read-only
	''' view therefore shows this flag even when it is False or the lookup is missing.
	''' </summary>
	Readonly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Defaulting works as for Contact1: a missing lookup gives Nothing from ?., and the
			' inner If turns that into False.
			Return If(Bootstrapper.IsDesignMode, False, If(oViewModel?.Contact2ShareInfoAllowed, False))
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
			End If
			Return strResult

		End Get
	End Property

	''' <summary>
	''' Like the Contact1 flag, NotSet shows the field in every view mode. Editing only the
	''' ReadOnlyEnum branch would change read-only views alone.
	''' </summary>
	Readonly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_NationalityCode() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' The code text is returned as stored, with no trimming or case change. The read-only
			' visibility test below therefore treats a code made only of spaces as present.
			Return If(Bootstrapper.IsDesignMode, "(NationalityCode Value)", oViewModel?.NationalityCode)
		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_NationalityCode", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_NationalityCode_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_NationalityCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A Nothing or "" code hides the field in read-only mode, through the
							' same Nothing = "" string rule as the other text fields.
							If Me.PupilID_NationalityCode = "" Then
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
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "EthnicGroup")>
	Public ReadOnly Property PupilID_EthnicGroup() As Guid?
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Design mode returns a fixed, parsed Guid, so in the designer the value is never
			' Nothing and the read-only check shows the field.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The Guid? is passed straight through from the lookup; Nothing means either no lookup
			' or no group set.
			Return oViewModel?.EthnicGroup
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_EthnicGroup", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_EthnicGroup_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_EthnicGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' Because the value is a Guid reference rather than text, emptiness is
							' tested with Is Nothing, and any Guid that is set counts as present.
							If Me.PupilID_EthnicGroup Is Nothing Then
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
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "DOB")>
	Public ReadOnly Property PupilID_DOB() As DateTime?
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' As with the other date, the design-mode return comes first, so the lookup is never
			' touched in the designer.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Return oViewModel?.DOB
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Formatted As String
		Get
			Dim strResult As String = ""
			'check GetFormattedValue flags
			If Not MyBase.UserGetFormattedValue("PupilID_DOB", strResult) Then
				If Not Me.PupilID_DOB Is Nothing Then
					strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
				End If
			End If

			Return strResult
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_DOB", strResult) Then
				' The key and the default text are both "DOB", so without a language entry the
				' caption stays the abbreviation.
				strResult = XperiosLanguage.GetLanguageString("DOB", "DOB")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_DOB_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_DOB")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A pupil with no date of birth loses this field only in read-only
							' mode; edit modes still show the empty field.
							If Me.PupilID_DOB Is Nothing Then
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
	''' Gets the 'Pupil' field's value.
	''' </summary>
	<VSEditor("tblPupil", "Gender")>
	Public ReadOnly Property PupilID_Gender() As Guid?
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Gender is held as a Guid reference like EthnicGroup, so the same Is Nothing
			' visibility rule applies further down.
			Return oViewModel?.Gender
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Gender", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("Gender", "Gender")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_Gender_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Gender")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' An unset Gender or a missing lookup hides the field in read-only
							' mode; any other combination reaches True.
							If Me.PupilID_Gender Is Nothing Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property PupilID_FirstName() As String
		Get
			' Although the VSEditor attribute names tblContact, this value and all the contact
			' fields below are still read through the same pupil lookup, PupilID_PupilLK.
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", oViewModel?.FirstName)
		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_FirstName", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_FirstName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A name made only of spaces is not equal to "", so it keeps the field
							' visible in read-only mode.
							If Me.PupilID_FirstName = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine1() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Each address line is fetched independently from the lookup; nothing here combines
			' the lines or checks them against each other.
			Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", oViewModel?.AddressLine1)
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_AddressLine1", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_AddressLine1_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							If Me.PupilID_AddressLine1 = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine2() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			Return If(Bootstrapper.IsDesignMode, "(AddressLine2 Value)", oViewModel?.AddressLine2)
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_AddressLine2", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_AddressLine2_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							If Me.PupilID_AddressLine2 = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property PupilID_Town() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			Return If(Bootstrapper.IsDesignMode, "(Town Value)", oViewModel?.Town)
		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Town", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("Town", "Town")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_Town_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A blank town hides only this field; the neighbouring address fields
							' apply their own tests.
							If Me.PupilID_Town = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property PupilID_County() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			Return If(Bootstrapper.IsDesignMode, "(County Value)", oViewModel?.County)
		End Get
	End Property

	Public ReadOnly Property PupilID_County_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_County", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_County_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' County follows the same read-only rule: Nothing and "" both count as
							' empty through VB string equality.
							If Me.PupilID_County = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property PupilID_PostCode() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Design mode returns a placeholder; at run time the postcode text is passed through
			' unchanged, with no normalising of spacing or case.
			Return If(Bootstrapper.IsDesignMode, "(PostCode Value)", oViewModel?.PostCode)
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_PostCode", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_PostCode_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A postcode of spaces still counts as present here, because only
							' Nothing and "" compare equal to "".
							If Me.PupilID_PostCode = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_CountryCode() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			Return If(Bootstrapper.IsDesignMode, "(CountryCode Value)", oViewModel?.CountryCode)
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_CountryCode", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_CountryCode_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' The country code is hidden in read-only mode only when it is Nothing
							' or "".
							If Me.PupilID_CountryCode = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property PupilID_Email() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' The email text is returned as stored; no format check is made before it is shown.
			Return If(Bootstrapper.IsDesignMode, "(Email Value)", oViewModel?.Email)
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Email", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_Email_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' A missing lookup makes Email Nothing, which hides the field in
							' read-only mode just as an empty address does.
							If Me.PupilID_Email = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property PupilID_Mobile1() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' The mobile number comes through as raw text, so the visibility check below only
			' tests for Nothing or "".
			Return If(Bootstrapper.IsDesignMode, "(Mobile1 Value)", oViewModel?.Mobile1)
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Label() As String
		Get
			Dim strResult As String = ""
			If Not MyBase.UserGetLabelDsc("PupilID_Mobile1", strResult) Then
				strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If
			Return strResult

		End Get
	End Property

	Readonly Property PupilID_Mobile1_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("PupilID_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					'if readonly, need to check the ID value.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyEnum
							' In read-only mode a blank mobile number hides the field; other modes
							' keep it visible so a value can be shown.
							If Me.PupilID_Mobile1 = "" Then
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
	''' Gets the 'Contact' field's value.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property PupilID_LandLine1() As String
		Get
			Dim oViewModel As LKPupilViewModel = Me.PupilID_PupilLK
			' Design mode yields the bracketed placeholder. At run time a missing lookup returns
			' Nothing through ?. instead of throwing.
			Return If(Bootstrapper.IsDesignMode, "(LandLine1 Value)", oViewModel?.LandLine1)
		End Get
	End Property

#End Region


End Class
