' Surfaces fields of the pupil linked to a study member as read-only properties, each with a
' companion label and visibility flag, and for DOB a formatted string too. Every value getter
' takes the LKPupilViewModel held in PupilID_PupilLK and reads the matching member from it. It
' returns a design-time placeholder when Bootstrapper.IsDesignMode is set, and False or Nothing
' when no pupil view model is present. Labels and visibility first ask the user-code hooks
' UserGetLabelDsc and UserCodeCheckVisibility, and fall back to XperiosLanguage text or built-in
' rules only when the hook gives no answer. When the hook gives no answer, every non-Boolean field
' is hidden in Detail view mode if its value is empty or missing, while the Boolean fields and
' Archive stay visible in every mode.
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberViewModel
	Implements ITaskPanelViewModel

#Region "LK View Model PupilLK"
	''' <summary>
	''' VSEditor names tblPupil and a column for this value, but the getter reads nothing from a
	''' table: it forwards what the linked LKPupilViewModel exposes.
	''' </summary>
	<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As System.Boolean
		Get
			' In design mode, Nothing converted to System.Boolean is False, so the designer
			' preview shows the flag as cleared without needing a pupil.
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			End If
			' PupilID_PupilLK is read once into a local, so the null test and the member read
			' below use the same instance.
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			' With no linked pupil the result is False, which callers cannot tell apart from a
			' pupil whose flag is stored as False.
			If vm Is Nothing Then
				Return False
			End If
			Return vm.Contact1ShareInfoAllowed
		End Get
	End Property

	''' <summary>
	''' Label text resolves in two stages: a user-code override first, then a localized default.
	''' </summary>
	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
		Get
			Dim label As String = ""
			' UserGetLabelDsc is given the full property-style key; when it returns True the text
			' it left in label wins, and a False result discards label.
			If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", label) Then
				Return label
			End If
			' The language lookup uses the bare column name as its key, rather than the PupilID_
			' prefixed name given to the user-code hook.
			Return XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
		Get
			' An explicit Hide or Show from user code decides outright; only Notspecified reaches
			' the built-in rule, which shows this flag in every view mode.
			Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				' Any other CheckVisibilityEnum value is treated as hidden.
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same pass-through as the Contact 1 flag, reading Contact2ShareInfoAllowed from the linked
	''' pupil.
	''' </summary>
	<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As System.Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			' A missing pupil again collapses to False rather than an unknown state, since the
			' property type is a plain Boolean.
			If vm Is Nothing Then
				Return False
			End If
			Return vm.Contact2ShareInfoAllowed
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
		Get
			Dim label As String = ""
			' This key differs from the Contact 1 key only in the digit, so a user-code override
			' for one contact does not apply to the other.
			If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
		Get
			' As with the Contact 1 flag, Notspecified shows this field regardless of ViewMode.
			Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength:=3 is carried only as attribute metadata; this read-only getter returns whatever
	''' length the pupil view model holds.
	''' </summary>
	<VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_NationalityCode As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				' The placeholder is the column name in parentheses, so designer layouts get a
				' non-empty sample string that never triggers the empty-value hide rule below.
				Return "(NationalityCode Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			' Unlike the Boolean fields, a missing pupil yields Nothing here, which the Detail
			' rule below treats as empty.
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.NationalityCode
		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_NationalityCode", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility for this field adds a ViewMode test inside the Notspecified
					' branch.
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' VB string equality treats Nothing as equal to "", so both a missing
							' pupil and an empty code hide the field in Detail mode; for example,
							' NationalityCode of Nothing gives Nothing = "" → True → hidden.
							If PupilID_NationalityCode = "" Then
								Return False
							End If
							Return True
						' In any view mode other than Detail, the field is shown even when it
						' holds no value.
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Ethnic group is held as a nullable Guid, so its empty state is the absence of a value rather
	''' than an empty string.
	''' </summary>
	<VSEditor("tblPupil", "EthnicGroup")>
	Public ReadOnly Property PupilID_EthnicGroup As System.Nullable(Of System.Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode returns a fixed Guid, so the nullable has a value and the preview is
				' not treated as empty.
				Return New System.Guid("00000000-0000-0000-0000-000000000000")
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			' Returning Nothing from a Nullable(Of Guid) property yields a nullable with no value.
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.EthnicGroup
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_EthnicGroup", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' Is Nothing on a Nullable tests for a missing value, so a pupil with
							' no ethnic group, or no pupil at all, hides the field in Detail mode.
							If PupilID_EthnicGroup Is Nothing Then
								Return False
							End If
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
	''' DOB is a nullable DateTime; PupilID_DOB_Formatted and PupilID_DOB_Visible both read it back,
	''' so each of their calls re-runs this getter and its design-mode and pupil checks.
	''' </summary>
	<VSEditor("tblPupil", "DOB")>
	Public ReadOnly Property PupilID_DOB() As System.Nullable(Of System.DateTime)
		Get
			If Bootstrapper.IsDesignMode Then
				' A fixed sample date gives the designer a value for both the raw and the
				' formatted property.
				Return CDate("01-Jan-2000")
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.DOB
		End Get
	End Property

	''' <summary>
	''' The formatted text is built from PupilID_DOB each time it is read; nothing is cached.
	''' </summary>
	Public ReadOnly Property PupilID_DOB_Formatted As String
		Get
			Dim formatted As String = ""
			' A user-code formatter under the key "PupilID_DOB" takes precedence; when it returns
			' True its text is used as is, even if it is empty.
			If UserGetFormattedValue("PupilID_DOB", formatted) Then
				Return formatted
			End If
			' Without a date the result stays "", so bindings receive an empty string rather than
			' Nothing.
			If Not PupilID_DOB Is Nothing Then
				' The nullable boxes to its underlying DateTime, so the custom pattern applies: a
				' two-digit day, the month abbreviation, and a two-digit year, joined by hyphens;
				' CurrentUICulture, not CurrentCulture, supplies the month names.
				formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
			End If
			Return formatted
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_DOB", label) Then
				Return label
			End If
			' Both the language key and the default text are the literal DOB.
			Return XperiosLanguage.GetLanguageString("DOB", "DOB")
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DOB")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' Only Detail mode hides an absent date; the formatted string plays no
							' part in this decision.
							If PupilID_DOB Is Nothing Then
								Return False
							End If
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
	''' Gender follows the nullable Guid pattern of ethnic group, including a placeholder Guid in
	''' design mode.
	''' </summary>
	<VSEditor("tblPupil", "Gender")>
	Public ReadOnly Property PupilID_Gender() As System.Nullable(Of System.Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return New System.Guid("00000000-0000-0000-0000-000000000000")
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.Gender
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_Gender", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Gender", "Gender")
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Gender")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' A Gender with no value hides the field only when ViewMode is Detail.
							If PupilID_Gender Is Nothing Then
								Return False
							End If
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
	''' Although VSEditor names tblContact here rather than tblPupil, the value is still read from
	''' the same LKPupilViewModel as the pupil columns above.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property PupilID_FirstName As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.FirstName
		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_FirstName", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' As with NationalityCode, a first name that is empty or Nothing hides
							' the field in Detail mode only.
							If PupilID_FirstName = "" Then
								Return False
							End If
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
	''' AddressLine1 through LandLine1 repeat the string pattern: a placeholder in design mode,
	''' Nothing without a pupil, and a Detail-mode hide when empty.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine1 As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine1 Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.AddressLine1
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Label As String
		Get
			Dim label As String = ""
			' The user-code key for each label is the property name without the _Label suffix, the
			' same key used for visibility.
			If UserGetLabelDsc("PupilID_AddressLine1", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' Text made only of spaces is not treated as empty, because the
							' comparison is against "" exactly.
							If PupilID_AddressLine1 = "" Then
								Return False
							End If
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine2 As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine2 Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.AddressLine2
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_AddressLine2", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							If PupilID_AddressLine2 = "" Then
								Return False
							End If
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
	''' Town is forwarded unchanged from the pupil view model, with the column limit held only in
	''' the attribute.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property PupilID_Town As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Town Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.Town
		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_Town", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Town", "Town")
		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' An empty town hides only this field; the neighbouring address fields
							' keep their own rule.
							If PupilID_Town = "" Then
								Return False
							End If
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
	''' County uses the same fifty-character metadata and empty-string rule as the address lines.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property PupilID_County As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(County Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.County
		End Get
	End Property

	Public ReadOnly Property PupilID_County_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_County", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("County", "County")
		End Get
	End Property

	Public ReadOnly Property PupilID_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							If PupilID_County = "" Then
								Return False
							End If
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
	''' PostCode is limited to 10 characters in metadata only; this getter does no trimming or
	''' validation.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property PupilID_PostCode As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PostCode Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.PostCode
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_PostCode", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							If PupilID_PostCode = "" Then
								Return False
							End If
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
	''' CountryCode is tagged with the contact table while NationalityCode is tagged with the pupil
	''' table, yet both arrive through the same pupil view model.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_CountryCode As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(CountryCode Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.CountryCode
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_CountryCode", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' A country code of Nothing, whether stored or from a missing pupil,
							' compares equal to "" and so hides the field in Detail mode.
							If PupilID_CountryCode = "" Then
								Return False
							End If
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
	''' Email is returned exactly as the pupil view model stores it, with no format check.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property PupilID_Email As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Email Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.Email
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_Email", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Email", "Email")
		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' An email address that is Nothing or "" hides the field in Detail
							' mode and leaves it visible in every other mode.
							If PupilID_Email = "" Then
								Return False
							End If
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
	''' Mobile1 uses the string pattern with a twenty-character metadata limit.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property PupilID_Mobile1 As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Mobile1 Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.Mobile1
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_Mobile1", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							If PupilID_Mobile1 = "" Then
								Return False
							End If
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
	''' LandLine1 mirrors Mobile1, including its twenty-character metadata limit.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property PupilID_LandLine1 As System.String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LandLine1 Value)"
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.LandLine1
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_LandLine1", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' The Detail-mode test reads PupilID_LandLine1 again, so the
							' design-mode and pupil checks run a second time within this getter.
							If PupilID_LandLine1 = "" Then
								Return False
							End If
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
	''' ZendevioContactID is a nullable Guid tagged with the contact table; like the other Guid
	''' fields, it has a placeholder in design mode.
	''' </summary>
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property PupilID_ZendevioContactID As System.Nullable(Of System.Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return New System.Guid("00000000-0000-0000-0000-000000000000")
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return Nothing
			End If
			Return vm.ZendevioContactID
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_ZendevioContactID", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Detail
							' A missing ZendevioContactID hides the field in detail view and
							' shows it in every other mode.
							If PupilID_ZendevioContactID Is Nothing Then
								Return False
							End If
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
	''' BlockAllCommunication is a plain Boolean, so a missing pupil reads as False, the same as a
	''' stored False.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property PupilID_BlockAllCommunication As System.Boolean
		Get
			' Nothing converted to Boolean makes the design-time value False.
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return False
			End If
			Return vm.BlockAllCommunication
		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_BlockAllCommunication", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
		Get
			' A Boolean field has no empty state to test, and Notspecified shows this one in every
			' view mode.
			Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Implements ITaskPanelViewModel.PupilID_Archive_Label, so code holding only the interface
	''' gets the same override-then-language resolution.
	''' </summary>
	Public ReadOnly Property PupilID_Archive_Label As String  Implements ITaskPanelViewModel.PupilID_Archive_Label
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_Archive", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Archive", "Archive")
		End Get
	End Property

	''' <summary>
	''' The visibility exposed through the interface follows the same precedence: user-code Hide or
	''' Show first, otherwise visible in every view mode.
	''' </summary>
	Public Overloads ReadOnly Property PupilID_Archive_Visible As Boolean Implements ITaskPanelViewModel.PupilID_Archive_Visible
		Get
			Select Case UserCodeCheckVisibility("PupilID_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact2IncludeInCorrespondence is another pupil-table Boolean that reads False when no
	''' pupil is linked.
	''' </summary>
	<VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As System.Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return False
			End If
			Return vm.Contact2IncludeInCorrespondence
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
		Get
			Dim label As String = ""
			' The override key carries the PupilID_ prefix, while the language key below does not.
			If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MatureStudent follows the Boolean pattern: False in design mode, False without a pupil, and
	''' otherwise the stored flag.
	''' </summary>
	<VSEditor("tblPupil", "MatureStudent")>
	Public ReadOnly Property PupilID_MatureStudent As System.Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			End If
			Dim vm As LKPupilViewModel = PupilID_PupilLK
			If vm Is Nothing Then
				Return False
			End If
			Return vm.MatureStudent
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("PupilID_MatureStudent", label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
		End Get
	End Property

	Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
		Get
			' The field is shown unless user code returns Hide or a value outside Hide, Show and
			' Notspecified.
			Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim m As TortenixCoreEnums.ViewModeEnum = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

End Class
