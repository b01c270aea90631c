' Exposes the school-year and teacher-permission settings to a view. Each setting is a read-only
' value with a companion label and a visibility property, and some settings also have a
' formatted-text property. Value getters read from LKConfigurationModel and return fixed values
' instead when IsDesignMode is set or no model is assigned. Label, visibility and formatted
' getters first give user code a chance to answer, through UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue. Only when user code gives no answer do they
' fall back to language lookups, code tables or per-field defaults, and those defaults often
' depend on the current value.
Imports System.Data.Common
Imports Tortenix.Xperios.Models

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Properties"

	''' <summary>
	''' Visibility of the academic-year start month. An explicit Hide or Show from
	''' UserCodeCheckVisibility wins. When nothing is specified, the field shows only when
	''' StartAcademicYearMonth differs from its type's default value, because comparing with Nothing
	''' in Visual Basic compares against that default.
	''' </summary>
	Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If StartAcademicYearMonth = Nothing Or StartAcademicYearMonth = Nothing Then Return False Else Return True
			End Select
			' This line is reached only when UserCodeCheckVisibility returns a value outside the
			' three handled cases, and then the field is hidden. Every visibility property below
			' ends the same way.
			Return False
		End Get
	End Property

	''' <summary>
	''' Month in which the school year starts, passed through from the model. It returns 1 instead
	''' while in design mode or before a model is assigned, so bindings always get a value.
	''' </summary>
	Public ReadOnly Property StartSchoolYearMonth As Integer Implements ILKConfigurationViewModel.StartSchoolYearMonth
		Get
			' OrElse short-circuits, so the model is never read in design mode. A model that is
			' Nothing yields 1 rather than a null-reference error.
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.StartSchoolYearMonth
		End Get
	End Property

	''' <summary>
	''' UserGetLabelDsc fills sLabel by reference and returns True when user code supplies the
	''' caption. Only on False is the text fetched from XperiosLanguage, with the property name as
	''' key and the English caption as the second argument.
	''' </summary>
	Public ReadOnly Property StartSchoolYearMonth_Label As String
		Get
			' Starts empty so the by-reference call has a defined value to overwrite.
			Dim sLabel As String = ""
			If UserGetLabelDsc("StartSchoolYearMonth", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("StartSchoolYearMonth", "Start School Year Month")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property StartSchoolYearMonth_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartSchoolYearMonth")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' StartSchoolYearMonth is an Integer, so comparing it with Nothing compares it
					' with 0. A month of 0 hides the field when no rule is given, while any
					' non-zero value shows it, even one outside 1 to 12.
					If StartSchoolYearMonth = Nothing Or StartSchoolYearMonth = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Age at which schooling starts, taken from the model, with 1 as the design-mode or no-model
	''' value.
	''' </summary>
	Public ReadOnly Property StartSchoolAge As Integer Implements ILKConfigurationViewModel.StartSchoolAge
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.StartSchoolAge
		End Get
	End Property

	Public ReadOnly Property StartSchoolAge_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("StartSchoolAge", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("StartSchoolAge", "Start School Age")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' Same rule as the other numeric fields: with no explicit rule, an age of 0 hides the field
	''' and any other age shows it.
	''' </summary>
	Public ReadOnly Property StartSchoolAge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartSchoolAge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If StartSchoolAge = Nothing Or StartSchoolAge = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Upper school age from the model; 1 without a model or in design mode.
	''' </summary>
	Public ReadOnly Property EndSchoolAge As Integer Implements ILKConfigurationViewModel.EndSchoolAge
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.EndSchoolAge
		End Get
	End Property

	Public ReadOnly Property EndSchoolAge_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("EndSchoolAge", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("EndSchoolAge", "End School Age")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' With no rule from user code, visibility depends only on whether EndSchoolAge is non-zero.
	''' </summary>
	Public ReadOnly Property EndSchoolAge_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EndSchoolAge")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If EndSchoolAge = Nothing Or EndSchoolAge = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Age associated with school year 1, read from the model; 1 in design mode or when no model is
	''' set.
	''' </summary>
	Public ReadOnly Property SchoolYear1Age As Integer Implements ILKConfigurationViewModel.SchoolYear1Age
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.SchoolYear1Age
		End Get
	End Property

	Public ReadOnly Property SchoolYear1Age_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("SchoolYear1Age", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("SchoolYear1Age", "School Year 1 Age")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' A SchoolYear1Age of 0 hides this field unless user code forces Show.
	''' </summary>
	Public ReadOnly Property SchoolYear1Age_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolYear1Age")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If SchoolYear1Age = Nothing Or SchoolYear1Age = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Boolean flags return False in design mode or without a model, so every permission reads as
	''' not granted until real data is present.
	''' </summary>
	Public ReadOnly Property AllowTeachersToSeeFinances As Boolean Implements ILKConfigurationViewModel.AllowTeachersToSeeFinances
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToSeeFinances
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToSeeFinances_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToSeeFinances", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToSeeFinances", "Allow Teachers To See Finances")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' Unlike the numeric fields, Boolean flags stay visible when unspecified, whatever their
	''' value. Comparing a Boolean with Nothing would hide every flag that is False, so an unchecked
	''' option could never be shown.
	''' </summary>
	Public ReadOnly Property AllowTeachersToSeeFinances_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToSeeFinances")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Contact-information permission from the model, False when there is no model.
	''' </summary>
	Public ReadOnly Property AllowTeachersToSeeContactInfo As Boolean Implements ILKConfigurationViewModel.AllowTeachersToSeeContactInfo
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToSeeContactInfo
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToSeeContactInfo_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToSeeContactInfo", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToSeeContactInfo", "Allow Teachers To See Contact Info")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' Shown by default, like the other Boolean permissions, so the checkbox appears whether it is
	''' ticked or not.
	''' </summary>
	Public ReadOnly Property AllowTeachersToSeeContactInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToSeeContactInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Pupil-management permission, passed through from the model unchanged.
	''' </summary>
	Public ReadOnly Property AllowTeachersToManagePupils As Boolean Implements ILKConfigurationViewModel.AllowTeachersToManagePupils
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToManagePupils
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToManagePupils_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToManagePupils", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToManagePupils", "Allow Teachers To Manage Pupils")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToManagePupils_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToManagePupils")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Permission to change schedule times. It is independent of the duration permission below, so
	''' the two can be set separately.
	''' </summary>
	Public ReadOnly Property AllowTeachersToAlterScheduleTimes As Boolean Implements ILKConfigurationViewModel.AllowTeachersToAlterScheduleTimes
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToAlterScheduleTimes
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToAlterScheduleTimes_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToAlterScheduleTimes", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleTimes", "Allow Teachers To Alter Schedule Times")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToAlterScheduleTimes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToAlterScheduleTimes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Permission to change schedule durations, read from the model; False without one.
	''' </summary>
	Public ReadOnly Property AllowTeachersToAlterScheduleDurations As Boolean Implements ILKConfigurationViewModel.AllowTeachersToAlterScheduleDurations
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToAlterScheduleDurations
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToAlterScheduleDurations_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToAlterScheduleDurations", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleDurations", "Allow Teachers To Alter Schedule Durations")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToAlterScheduleDurations_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToAlterScheduleDurations")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Activity-creation permission, passed through from the model; False in design mode.
	''' </summary>
	Public ReadOnly Property AllowTeachersToCreateActivities As Boolean Implements ILKConfigurationViewModel.AllowTeachersToCreateActivities
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToCreateActivities
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToCreateActivities_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToCreateActivities", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToCreateActivities", "Allow Teachers To Create Activities")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToCreateActivities_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToCreateActivities")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Permission to cancel applications, passed through from the model.
	''' </summary>
	Public ReadOnly Property AllowTeachersToCancelApplications As Boolean Implements ILKConfigurationViewModel.AllowTeachersToCancelApplications
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToCancelApplications
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToCancelApplications_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToCancelApplications", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToCancelApplications", "Allow Teachers To Cancel Applications")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToCancelApplications_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToCancelApplications")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Email-sending permission, read from the model; False when no model is loaded.
	''' </summary>
	Public ReadOnly Property AllowTeachersToSendEmails As Boolean Implements ILKConfigurationViewModel.AllowTeachersToSendEmails
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowTeachersToSendEmails
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToSendEmails_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowTeachersToSendEmails", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowTeachersToSendEmails", "Allow Teachers To Send Emails")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowTeachersToSendEmails_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowTeachersToSendEmails")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Passes the model's AllowNotCurrentlyAtSchool flag through; False in design mode or with no
	''' model.
	''' </summary>
	Public ReadOnly Property AllowNotCurrentlyAtSchool As Boolean Implements ILKConfigurationViewModel.AllowNotCurrentlyAtSchool
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
			Return LKConfigurationModel.AllowNotCurrentlyAtSchool
		End Get
	End Property

	Public ReadOnly Property AllowNotCurrentlyAtSchool_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AllowNotCurrentlyAtSchool", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool", "Allow Not Currently At School")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property AllowNotCurrentlyAtSchool_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AllowNotCurrentlyAtSchool")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' In design mode this returns literal text naming the property, so a designer shows something
	''' recognisable. With a model, whatever string the model holds is passed through, including
	''' Nothing.
	''' </summary>
	Public ReadOnly Property AdditionalAdultContactDsc As String Implements ILKConfigurationViewModel.AdditionalAdultContactDsc
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(AdditionalAdultContactDsc Value)"
			Return LKConfigurationModel.AdditionalAdultContactDsc
		End Get
	End Property

	Public ReadOnly Property AdditionalAdultContactDsc_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("AdditionalAdultContactDsc", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("AdditionalAdultContactDsc", "Additional Adult Contact")
			End If
			Return sLabel
		End Get
	End Property

	''' <summary>
	''' With no rule from user code, the field's visibility follows whether the description has any
	''' text.
	''' </summary>
	Public ReadOnly Property AdditionalAdultContactDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AdditionalAdultContactDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visual Basic string equality treats Nothing as equal to "", so a missing
					' description and an empty one both hide the field.
					If AdditionalAdultContactDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Integer setting for the final installment, read from the model; 1 in design mode or without
	''' a model.
	''' </summary>
	Public ReadOnly Property FinalInstallmentDue As Integer Implements ILKConfigurationViewModel.FinalInstallmentDue
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.FinalInstallmentDue
		End Get
	End Property

	Public ReadOnly Property FinalInstallmentDue_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("FinalInstallmentDue", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("FinalInstallmentDue", "Final Installment Due")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property FinalInstallmentDue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FinalInstallmentDue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A FinalInstallmentDue of 0 hides the field unless user code says Show.
					If FinalInstallmentDue = Nothing Or FinalInstallmentDue = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Payment per Term or Monthly,Payment per Month,None,Payment per Term
	''' </summary>
	Public ReadOnly Property InstallmentOption As String Implements ILKConfigurationViewModel.InstallmentOption
		Get
			' "B" is the code that InstallmentOption_Formatted turns into "Payment per Term or
			' Monthly", so the designer previews that choice.
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "B"
			Return LKConfigurationModel.InstallmentOption
		End Get
	End Property

	''' <summary>
	''' Payment per Term or Monthly,Payment per Month,None,Payment per Term
	''' </summary>
	Public ReadOnly Property InstallmentOption_Formatted() As String
		Get
			' User code may supply the whole display text. Otherwise the single-letter code is
			' translated below.
			Dim sValue As String = ""
			If UserGetFormattedValue("InstallmentOption", sValue) = True Then Return sValue
			' A missing code yields an empty string before the Select Case runs.
			If InstallmentOption Is Nothing Then Return ""
			' Maps each known code to its display text. For example, "M" gives "Payment per Month"
			' and "N" gives "None". Any code not listed falls through to the empty string below.
			Select Case InstallmentOption
				Case "B"
					Return "Payment per Term or Monthly"
				Case "M"
					Return "Payment per Month"
				Case "N"
					Return "None"
				Case "T"
					Return "Payment per Term"
			End Select
			Return ""
		End Get
	End Property

	Public ReadOnly Property InstallmentOption_Label As String
		Get
			Dim sLabel As String = ""
			If UserGetLabelDsc("InstallmentOption", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property InstallmentOption_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InstallmentOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing and "" both hide the field. Any other code shows it, even one that
					' InstallmentOption_Formatted cannot translate.
					If InstallmentOption = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility of a single choice within InstallmentOption, checked under the key
	''' "InstallmentOption_TermlyOrMonthly", which is not the name of a value property. This lets
	''' user code hide individual choices while the field itself stays visible. Unspecified means
	''' shown.
	''' </summary>
	Public ReadOnly Property InstallmentOption_TermlyOrMonthly_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InstallmentOption_TermlyOrMonthly")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Choice-level visibility for the monthly option, under its own key; shown unless user code
	''' returns Hide.
	''' </summary>
	Public ReadOnly Property InstallmentOption_Monthly_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InstallmentOption_Monthly")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Choice-level visibility for the None option. Hiding it does not change the InstallmentOption
	''' value, only what this property reports.
	''' </summary>
	Public ReadOnly Property InstallmentOption_None_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InstallmentOption_None")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Choice-level visibility for the per-term option, following the same pattern.
	''' </summary>
	Public ReadOnly Property InstallmentOption_Termly_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InstallmentOption_Termly")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Bit mask of enabled modules taken from the model. The design-mode value of 1 sets only the
	''' bit that Modules_Formatted reads as "Tuition".
	''' </summary>
	Public ReadOnly Property Modules As Integer Implements ILKConfigurationViewModel.Modules
		Get
			If IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
			Return LKConfigurationModel.Modules
		End Get
	End Property

	''' <summary>
	''' Builds a readable list of the set module bits, joined with " And ". The list follows this
	''' fixed sequence, not bit order: for example, &amp;H403 gives "Tuition And Consultations And
	''' Resources".
	''' </summary>
	Public ReadOnly Property Modules_Formatted() As String
		Get
			' The decoding below appends to sValue, so it relies on the string still being empty
			' when user code does not supply the text.
			Dim sValue As String = ""
			If UserGetFormattedValue("Modules", sValue) = True Then Return sValue
			' The And result is non-zero exactly when the bit is set. It is converted to Boolean,
			' so any non-zero result counts as true.
			If (Modules And &H1) Then
				' The separator goes in only when a name has already been written, so a single
				' module gives its bare name with no leading " And ".
				If sValue <> "" Then sValue &= " And "
				sValue &= "Tuition"
			End If
			If (Modules And &H400) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Consultations"
			End If
			If (Modules And &H80) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Appraise"
			End If
			If (Modules And &H10) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Audition"
			End If
			If (Modules And &H2) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Resources"
			End If
			If (Modules And &H800) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Room Hire"
			End If
			If (Modules And &H100) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Study"
			End If
			If (Modules And &H20) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Events"
			End If
			If (Modules And &H4) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Groups"
			End If
			' &H1000 is the highest bit tested here. Set bits that none of these checks cover add
			' nothing to the text.
			If (Modules And &H1000) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "TimeManager"
			End If
			If (Modules And &H200) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Vision"
			End If
			If (Modules And &H40) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Rapport"
			End If
			If (Modules And &H8) Then
				If sValue <> "" Then sValue &= " And "
				sValue &= "Exams"
			End If
			' Returns "" when Modules is 0 or holds only bits that the checks above do not cover.
			Return sValue
		End Get
	End Property

	Public ReadOnly Property Modules_Label As String
		Get
			Dim sLabel As String = ""
			' The caption key "Modules" is also the English fallback text.
			If UserGetLabelDsc("Modules", sLabel) = False Then
				sLabel = XperiosLanguage.GetLanguageString("Modules", "Modules")
			End If
			Return sLabel
		End Get
	End Property

	Public ReadOnly Property Modules_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A mask of 0, meaning no modules at all, hides the field unless user code
					' forces Show.
					If Modules = Nothing Or Modules = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Per-module visibility is checked under its own key and does not look at whether that
	''' module's bit is set in Modules. When nothing is specified, it is shown.
	''' </summary>
	Public ReadOnly Property Modules_Tuition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Tuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility of the Consultations option, which is tied to bit &amp;H400 in Modules_Formatted;
	''' shown unless user code returns Hide.
	''' </summary>
	Public ReadOnly Property Modules_Consultations_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Consultations")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Appraise option visibility, independent of the &amp;H80 bit in the current mask.
	''' </summary>
	Public ReadOnly Property Modules_Appraise_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Appraise")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Audition option visibility under the key "Modules_Audition"; shown by default.
	''' </summary>
	Public ReadOnly Property Modules_Audition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Audition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Resources option visibility. Its bit, &amp;H2, is decoded in Modules_Formatted, but this
	''' check never reads it.
	''' </summary>
	Public ReadOnly Property Modules_Resources_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Resources")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' The key here is written "Modules_RoomHire" without a space, while the formatted text reads
	''' "Room Hire". Any rule in user code must use the key spelled this way.
	''' </summary>
	Public ReadOnly Property Modules_RoomHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_RoomHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Study option visibility, keyed "Modules_Study"; unspecified means shown.
	''' </summary>
	Public ReadOnly Property Modules_Study_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Study")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Events option visibility; Hide from user code is the only way it becomes hidden.
	''' </summary>
	Public ReadOnly Property Modules_Events_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Events")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Groups option visibility, following the same pattern as the other module options: only Hide
	''' from user code, or an unrecognised return value, hides it.
	''' </summary>
	Public ReadOnly Property Modules_Groups_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Groups")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region

End Class
