' Exposes the fields of three looked-up records (an additional-information form, a report
' discipline and a service type) as read-only bindable properties on GroupViewModel. Most fields
' come with up to three facets: the value, read through a lookup object with the null-conditional
' operator; a label; and a visibility flag. Labels first ask UserGetLabelDsc for an override and
' otherwise fall back to XperiosLanguage with a key and English default text. Visibility first
' asks UserCodeCheckVisibility using the property name as a string key, and only a Notspecified
' answer lets ViewMode decide; in View mode many fields are hidden when their value is empty. In
' design mode the value getters short-circuit to fixed placeholders, so a designer can render
' without a loaded record.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class GroupViewModel
	Implements IPupilActivityParentViewModel
	Implements IActivityServiceViewModel

	#Region "Sub Models"


	#Region "SDMLK_tblTortenixForm_AdditionalInformationForm"

	''' <summary>
	''' Decides whether the form-type field is shown. A Show or Hide answer from
	''' UserCodeCheckVisibility wins outright, Notspecified falls through to ViewMode, and any other
	''' enum value hides the field. For example, with no user-code rule and ViewMode = View, a form
	''' type equal to Nothing yields False, while any mode other than View yields True whatever the
	''' value.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only View mode looks at the value; every other mode shows the field
					' regardless of what it holds.
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Evaluated on every get, so visibility follows the form type's
							' current value; nothing is cached here.
							If AdditionalInformationForm_TortenixFormType = Nothing Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				' Any enum value beyond the three named ones hides the field, so a new visibility
				' option reads as hidden until it is handled in this Select.
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	''' <summary>
	''' Visibility of the AuditionApplication option of the form type. Unlike the parent field,
	''' Notspecified shows it in every view mode without inspecting any value; only a Hide or
	''' unrecognised answer from UserCodeCheckVisibility removes it. Each sibling option property
	''' below repeats this rule with its own key string.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			' The key follows the pattern property name minus the _Visible suffix; keep the two in
			' step when renaming, since this string is the only link to any rule keyed on it.
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	''' <summary>
	''' Same rule as the other option flags: shown unless user code answers Hide or returns a value
	''' outside the three named cases.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property


	''' <summary>
	''' The last option flag; like the others it never reads the form type itself, so it stays
	''' visible even when the parent field is hidden in View mode.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
		Get
			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					BO = True
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	''' <summary>
	''' Value of AllowTeacherToView from the form lookup. When the lookup is Nothing the
	''' null-conditional yields Nothing, which VB converts to False for this Boolean property, so a
	''' missing form reads as not allowed.
	''' </summary>
	<VSEditor("tblTortenixForm", "AllowTeacherToView")>
	Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
		Get
			' The design-mode placeholder is a string that VB converts to the Boolean False.
			If Bootstrapper.IsDesignMode = True Then Return "False"
			Return AdditionalInformationForm_TortenixFormLK?.AllowTeacherToView
		End Get
	End Property

	''' <summary>
	''' SS starts empty and is returned as UserGetLabelDsc left it when that call returns True;
	''' otherwise the language table is asked for key AllowTeacherToView, with Allow Teacher To View
	''' passed as the default text.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", SS) = False Then SS = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
			Return SS
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Every view mode shows it, with no emptiness test, so in View mode the field
					' stays visible even when the form lookup is missing and the value reads
					' False.
					Select Case ViewMode
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
		Get
			Dim SS As String = ""
			' Shares the language key Archive with ReportDiscipline_Archive_Label, but each has
			' its own override key, so one can be relabelled through UserGetLabelDsc without
			' touching the other.
			If UserGetLabelDsc("AdditionalInformationForm_Archive", SS) = False Then SS = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return SS
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			' Notspecified shows the field in every view mode; only user code can hide it.
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	#End Region

	#Region "SDMLK_tblReportDiscipline_ReportDiscipline"

	''' <summary>
	''' Discipline description from the report-discipline lookup, limited to 30 characters by the
	''' editor attribute. A missing lookup yields Nothing.
	''' </summary>
	<VSEditor("tblReportDiscipline", "DisciplineDsc", MaxLength:=30)>
	Public ReadOnly Property ReportDiscipline_DisciplineDsc As String
		Get
			' Design mode returns a bracketed placeholder naming the column, so the bound control
			' shows sample text.
			If Bootstrapper.IsDesignMode = True Then Return "(DisciplineDsc Value)"
			Return ReportDiscipline_ReportDisciplineLK?.DisciplineDsc
		End Get
	End Property

	Public ReadOnly Property ReportDiscipline_DisciplineDsc_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ReportDiscipline_DisciplineDsc", SS) = False Then SS = XperiosLanguage.GetLanguageString("DisciplineDsc", "Discipline")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ReportDiscipline_DisciplineDsc_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ReportDiscipline_DisciplineDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' VB string equality treats Nothing as equal to an empty string, so in
							' View mode this hides the field both when the description is blank
							' and when the lookup is missing.
							If ReportDiscipline_DisciplineDsc = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	Public ReadOnly Property ReportDiscipline_Archive_Label As String
		Get
			Dim SS As String = ""
			' Same Archive language key as the form section, looked up under this section's own
			' override key.
			If UserGetLabelDsc("ReportDiscipline_Archive", SS) = False Then SS = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ReportDiscipline_Archive_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ReportDiscipline_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Shown in every view mode unless user code answers Hide.
					Select Case ViewMode
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	#End Region

	#Region "SDMLK_tblServiceType_ServiceType"

	''' <summary>
	''' Every service-type value property reads through ServiceType_ServiceTypeLK on each get, so
	''' they all change together when that lookup changes.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
	Public ReadOnly Property ServiceType_ServiceTypeDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
			Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
		Get
			Dim SS As String = ""
			' With no override this returns the language string for key ServiceTypeDsc, with
			' Service Type passed as the default text.
			If UserGetLabelDsc("ServiceType_ServiceTypeDsc", SS) = False Then SS = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Same View-mode rule as the discipline field: a blank description or
							' an absent service type hides it.
							If ServiceType_ServiceTypeDsc = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property


	<VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
	Public ReadOnly Property ServiceType_ServiceTypeTitle As String
		Get
			' Placeholder text in design mode; at run time a missing lookup gives Nothing.
			If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeTitle Value)"
			Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeTitle", SS) = False Then SS = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Hidden in View mode when the title is empty or Nothing; shown in
							' every other mode.
							If ServiceType_ServiceTypeTitle = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property


	<VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
	Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeSubTitle Value)"
			Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", SS) = False Then SS = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Same blank-or-Nothing test as the title, applied to the subtitle.
							If ServiceType_ServiceTypeSubTitle = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	''' <summary>
	''' Category stored as a Byte. With no lookup, the null-conditional Nothing converts to 0, so
	''' the category reads 0 instead of raising an error.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
		Get
			' Design-mode placeholder string, converted to the Byte value 1.
			If Bootstrapper.IsDesignMode = True Then Return "1"
			Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
		End Get
	End Property

	''' <summary>
	''' Display text for the category. UserGetFormattedValue may supply it; otherwise the
	''' ServiceTypeCategoryEnum entries from CoreFunctions.GetEnumList are ordered by Value,
	''' filtered to entries whose Key equals the category byte, and the first match's Value is
	''' returned. For example, a category of 1 picks the entry keyed 1 and returns its text.
	''' </summary>
	Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
		Get
			Dim SS As String = ""
			If UserGetFormattedValue("ServiceType_ServiceTypeCategory", SS) = False Then SS = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeCategory", SS) = False Then SS = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' No value test in any mode, so without a loaded service type the category
					' stays visible and reads 0.
					Select Case ViewMode
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	''' <summary>
	''' Full description, up to 10000 characters in the editor; the same blank-or-Nothing rule
	''' governs its visibility below.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
	Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeFullDsc Value)"
			Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", SS) = False Then SS = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Hidden in View mode when the full description is empty or Nothing.
							If ServiceType_ServiceTypeFullDsc = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	<VSEditor("tblServiceType", "LedgerCode")>
	Public ReadOnly Property ServiceType_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return ServiceType_ServiceTypeLK?.LedgerCode
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_LedgerCode", SS) = False Then SS = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' No value test in any view mode, so the ledger code stays visible even when
					' no service type is loaded.
					Select Case ViewMode
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	''' <summary>
	''' Department is a nullable Guid, so both a missing lookup and an unset department on a loaded
	''' service type give Nothing.
	''' </summary>
	<VSEditor("tblServiceType", "Department")>
	Public ReadOnly Property ServiceType_Department As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return ServiceType_ServiceTypeLK?.Department
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_Department", SS) = False Then SS = XperiosLanguage.GetLanguageString("Department", "Department")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_Department")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' HasValue is False in both of those cases, so View mode hides the
							' field when no department is set or no service type is loaded.
							If ServiceType_Department.HasValue = False Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select

			Return BO

		End Get
	End Property

	''' <summary>
	''' Terms-and-conditions link text, limited to 200 characters by the editor attribute.
	''' </summary>
	<VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
	Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditionsURL Value)"
			Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", SS) = False Then SS = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' A blank or Nothing URL hides the field in View mode; edit-type modes
							' still show it.
							If ServiceType_TermsAndConditionsURL = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	''' <summary>
	''' Terms text up to 10000 characters; its visibility uses the same blank-or-Nothing test.
	''' </summary>
	<VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
	Public ReadOnly Property ServiceType_TermsAndConditions As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditions Value)"
			Return ServiceType_ServiceTypeLK?.TermsAndConditions
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_TermsAndConditions", SS) = False Then SS = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Hidden in View mode when there is no terms text or no service type.
							If ServiceType_TermsAndConditions = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	''' <summary>
	''' Sender address from the service type, limited to 128 characters by the editor attribute.
	''' </summary>
	<VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_FromEmail As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(FromEmail Value)"
			Return ServiceType_ServiceTypeLK?.FromEmail
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_FromEmail", SS) = False Then SS = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_FromEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Hidden in View mode when the sender address is empty or Nothing.
							If ServiceType_FromEmail = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	''' <summary>
	''' Reply address, with the same 128-character editor limit as the sender address.
	''' </summary>
	<VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_ReplyEmail As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(ReplyEmail Value)"
			Return ServiceType_ServiceTypeLK?.ReplyEmail
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Label As String
		Get
			Dim SS As String = ""
			If UserGetLabelDsc("ServiceType_ReplyEmail", SS) = False Then SS = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			Return SS
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
		Get
			Dim SS As String = ""

			Dim BO As Boolean
			Select Case Me.UserCodeCheckVisibility("ServiceType_ReplyEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					BO = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					BO = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case RecordCardViewModeEnum.View
							' Hidden in View mode when the reply address is empty or Nothing.
							If ServiceType_ReplyEmail = "" Then
								BO = False
							Else
								BO = True
							End If
						Case Else
							BO = True
					End Select
				Case Else
					BO = False
			End Select


			Return BO

		End Get
	End Property

	''' <summary>
	''' Enquiry telephone number, read through the service-type lookup like the other strings;
	''' limited to 30 characters by the editor attribute.
	''' </summary>
	<VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
	Public ReadOnly Property ServiceType_EnquiryTelNo As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(EnquiryTelNo Value)"
			Return ServiceType_ServiceTypeLK?.EnquiryTelNo
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
		Get
			Dim SS As String = ""
			' Falls back to language key EnquiryTelNo, with Enquiry Tel No passed as the default
			' text, when there is no override.
			If UserGetLabelDsc("ServiceType_EnquiryTelNo", SS) = False Then SS = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
			Return SS
		End Get
	End Property

	#End Region

	#End Region

End Class
