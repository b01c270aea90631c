' Presents one exam session applicant to a bound view by wrapping an LKExamSessionApplicantModel
' kept in the inherited LKBaseModel slot. Each field is exposed as a group of read-only
' properties. There is the raw value, and a _Label resolved first through a user override and then
' through the language table. There is also a _Visible flag driven by UserCodeCheckVisibility, and
' for some fields a _Formatted display string. Every value getter returns a placeholder when the
' designer is running or no model is attached, so none of them dereference a missing model.
' EnsureItemLoadedAsync fetches the model through ExamSessionApplicantProxy when none is attached,
' and storing it raises the change notification for the model property.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The value properties carry Implements clauses for ILKExamSessionApplicantViewModel, while the
''' _Label, _Visible and _Formatted companions do not, so those are reachable only through this
''' class. LKBaseModel, the UserGet hooks, UserCodeCheckVisibility and RaisePropertyChanged all come
''' from the inherited chain.
''' </summary>
Public Class LKExamSessionApplicantViewModel
	Inherits LKPupilActivityViewModel
	Implements ILKExamSessionApplicantViewModel

#Region "Constructor"

	''' <summary>
	''' Leaves the model unset, so until LKExamSessionApplicantModel is assigned or
	''' EnsureItemLoadedAsync succeeds, every value getter below returns its placeholder.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

#End Region

#Region "Override ExamSessionApplicantModel"

	''' <summary>
	''' A typed view over the base class's LKBaseModel slot, so this property and the base share one
	''' stored model rather than holding two references that could drift apart.
	''' </summary>
	Public Property LKExamSessionApplicantModel As LKExamSessionApplicantModel Implements ILKExamSessionApplicantViewModel.LKExamSessionApplicantModel
		Get
			Return MyBase.LKBaseModel
		End Get
		Set(ByVal value As LKExamSessionApplicantModel)
			MyBase.LKBaseModel = value
			' Only this property's name is announced. Derived getters such as ID, Notes or the
			' _Visible flags are not raised individually, so a view bound only to them is not told
			' by this setter that the model changed.
			RaisePropertyChanged("LKExamSessionApplicantModel")
		End Set
	End Property

#End Region

#Region "Override ID"

	''' <summary>
	''' Overrides the base key so it comes from the applicant model. Design mode and a missing model
	''' both yield the fixed Guid placeholder, so callers get a value instead of a null reference.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKExamSessionApplicantModel.ID
			End If
		End Get
	End Property

#End Region

#Region "Property Label UserCodeFor Local Format"

	''' <summary>
	''' UserGetLabelDsc gets the first chance at the caption. Only when it returns False is the
	''' language table consulted, using the field name as key and the English text as fallback.
	''' Every _Label property below repeats this two-step lookup with its own key.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamSessionApplicant", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
			End If
			Return strRetVal
		End Get
	End Property

	''' <summary>
	''' Hide and Show from UserCodeCheckVisibility are obeyed as given. Notspecified shows this
	''' field without testing any value, and any other enum value hides it.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - ExamSessionApplicants
					'
					Return True
				' Case Else catches enum values beyond the three handled ones, and those hide the
				' field rather than show it; the same holds in every _Visible property here.
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Unlike ExamCentre or Subject, this takes .Value on the nullable directly and has no Nothing
	''' branch, so a loaded model is expected to carry an exam session; an empty nullable makes
	''' .Value throw InvalidOperationException.
	''' </summary>
	Public ReadOnly Property [ExamSession] As Guid Implements ILKExamSessionApplicantViewModel.ExamSession
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' The cast reads the member as declared on LKPupilActivityModel. ExamCentre,
				' Subject and Remission are read the same way, while Subsidy and the other fields
				' come straight from the applicant model.
				Return CType(LKExamSessionApplicantModel, LKPupilActivityModel).ExamSession.Value
			End If
		End Get
	End Property

	Public ReadOnly Property ExamSession_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamSession", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
			Return strRetVal
		End Get
	End Property

	''' <summary>
	''' Same default-visible rule as ExamSessionApplicant_Visible: only an explicit Hide, or an
	''' unrecognised enum value, removes the session identifier.
	''' </summary>
	Public ReadOnly Property ExamSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - ExamSession
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns bracketed placeholder text. Because that text is non-empty,
	''' AdditionalInformationXML_Visible also shows the field in the designer under Notspecified.
	''' </summary>
	Public ReadOnly Property AdditionalInformationXML As String Implements ILKExamSessionApplicantViewModel.AdditionalInformationXML
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(AdditionalInformationXML Value)"
			Else
				Return LKExamSessionApplicantModel.AdditionalInformationXML
			End If
		End Get
	End Property

	''' <summary>
	''' UserGetFormattedValue may supply the display text. Otherwise the raw XML, or the design-mode
	''' placeholder, is passed to CoreFunctions.FormatXMLContent.
	''' </summary>
	Public ReadOnly Property AdditionalInformationXML_Formatted As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetFormattedValue("AdditionalInformationXML", strRetVal) Then
				strRetVal = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("AdditionalInformationXML", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AdditionalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified the field shows only when it holds text. VB's string =
					' treats Nothing as equal to "", so both a null and an empty value hide it;
					' the other string _Visible properties follow the same rule.
					If AdditionalInformationXML = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns a fixed placeholder date, so the formatted and visibility companions
	''' have a value to work with. With a model attached, a model time without HasValue comes back
	''' as Nothing.
	''' </summary>
	Public ReadOnly Property ExamTime As DateTime? Implements ILKExamSessionApplicantViewModel.ExamTime
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If Not LKExamSessionApplicantModel Is Nothing AndAlso LKExamSessionApplicantModel.ExamTime.HasValue Then
					Return LKExamSessionApplicantModel.ExamTime
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' The result is the empty string when there is no time and no user override, and a UI-culture
	''' short date otherwise.
	''' </summary>
	Public ReadOnly Property ExamTime_Formatted As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetFormattedValue("ExamTime", strRetVal) Then
				If ExamTime.HasValue Then
					' Formats with the current UI culture, not the current culture used by the
					' cost fields. dd-MMM-yy gives a two-digit day, that culture's abbreviated
					' month name and a two-digit year. Boxing a nullable that has a value hands
					' the plain DateTime to String.Format.
					strRetVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamTime)
				End If
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ExamTime_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamTime", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ExamTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Shows the time only when it has a value. In design mode the placeholder date
					' keeps it visible.
					If Not ExamTime.HasValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Nullable key read through LKPupilActivityModel. Design mode wraps the Guid placeholder with
	''' HasValue True, so ExamCentre_Visible shows it there, while a model with no centre yields
	''' Nothing and hides it under Notspecified.
	''' </summary>
	Public ReadOnly Property ExamCentre As Guid? Implements ILKExamSessionApplicantViewModel.ExamCentre
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not LKExamSessionApplicantModel Is Nothing AndAlso CType(LKExamSessionApplicantModel, LKPupilActivityModel).ExamCentre.HasValue Then
					Return CType(LKExamSessionApplicantModel, LKPupilActivityModel).ExamCentre
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ExamCentre_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamCentre", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ExamCentre_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamCentre")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not ExamCentre.HasValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Passed through as the model's raw text; nothing here parses, splits or validates the dates
	''' it lists.
	''' </summary>
	Public ReadOnly Property UnavailableDates As String Implements ILKExamSessionApplicantViewModel.UnavailableDates
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(UnavailableDates Value)"
			Else
				Return LKExamSessionApplicantModel.UnavailableDates
			End If
		End Get
	End Property

	Public ReadOnly Property UnavailableDates_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("UnavailableDates", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property UnavailableDates_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("UnavailableDates")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If UnavailableDates = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode and a missing model both read as False, the same as a model recording no
	''' permission, so False here does not by itself show that a model is loaded.
	''' </summary>
	Public ReadOnly Property TeacherGivenPermission As Boolean Implements ILKExamSessionApplicantViewModel.TeacherGivenPermission
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return False
			Else
				Return LKExamSessionApplicantModel.TeacherGivenPermission
			End If
		End Get
	End Property

	Public ReadOnly Property TeacherGivenPermission_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("TeacherGivenPermission", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
			End If
			Return strRetVal
		End Get
	End Property

	''' <summary>
	''' Shown by default whether the flag is True or False, since under Notspecified the value is
	''' never inspected.
	''' </summary>
	Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherGivenPermission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - TeacherGivenPermission
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherName As String Implements ILKExamSessionApplicantViewModel.ApplicantsTeacherName
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(ApplicantsTeacherName Value)"
			Else
				Return LKExamSessionApplicantModel.ApplicantsTeacherName
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherName_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ApplicantsTeacherName", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicantsTeacherName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ApplicantsTeacherName = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail As String Implements ILKExamSessionApplicantViewModel.ApplicantsTeacherEmail
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(ApplicantsTeacherEmail Value)"
			Else
				Return LKExamSessionApplicantModel.ApplicantsTeacherEmail
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ApplicantsTeacherEmail", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicantsTeacherEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ApplicantsTeacherEmail = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same fallback as TeacherGivenPermission: False covers design mode, no model, and a model
	''' whose result is False.
	''' </summary>
	Public ReadOnly Property PrerequisiteResult As Boolean Implements ILKExamSessionApplicantViewModel.PrerequisiteResult
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return False
			Else
				Return LKExamSessionApplicantModel.PrerequisiteResult
			End If
		End Get
	End Property

	Public ReadOnly Property PrerequisiteResult_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("PrerequisiteResult", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property PrerequisiteResult_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PrerequisiteResult")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - PrerequisiteResult
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Held as text rather than a DateTime, so it shows exactly as stored and bypasses the
	''' culture-aware formatting that ExamTime_Formatted applies.
	''' </summary>
	Public ReadOnly Property PrerequisiteDate As String Implements ILKExamSessionApplicantViewModel.PrerequisiteDate
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(PrerequisiteDate Value)"
			Else
				Return LKExamSessionApplicantModel.PrerequisiteDate
			End If
		End Get
	End Property

	Public ReadOnly Property PrerequisiteDate_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("PrerequisiteDate", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property PrerequisiteDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PrerequisiteDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PrerequisiteDate = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same shape as ExamCentre: read through the LKPupilActivityModel cast, Nothing when unset,
	''' and the Guid placeholder in design mode.
	''' </summary>
	Public ReadOnly Property Subject As Guid? Implements ILKExamSessionApplicantViewModel.Subject
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not LKExamSessionApplicantModel Is Nothing AndAlso CType(LKExamSessionApplicantModel, LKPupilActivityModel).Subject.HasValue Then
					Return CType(LKExamSessionApplicantModel, LKPupilActivityModel).Subject
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Subject_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Subject", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Subject_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A subject key of Nothing hides the field under Notspecified; any stored
					' Guid, including the placeholder, shows it.
					If Not Subject.HasValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Notes As String Implements ILKExamSessionApplicantViewModel.Notes
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(Notes Value)"
			Else
				Return LKExamSessionApplicantModel.Notes
			End If
		End Get
	End Property

	Public ReadOnly Property Notes_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Notes", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Notes = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' A non-nullable Guid read straight from the model, so there is no unset state.
	''' ExamSessionGrade_Visible never inspects it and shows it by default.
	''' </summary>
	Public ReadOnly Property ExamSessionGrade As Guid Implements ILKExamSessionApplicantViewModel.ExamSessionGrade
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKExamSessionApplicantModel.ExamSessionGrade
			End If
		End Get
	End Property

	Public ReadOnly Property ExamSessionGrade_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamSessionGrade", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ExamSessionGrade_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionGrade")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - ExamSessionGrade
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Boolean flag with False as the design-mode and no-model fallback; its visibility rule below
	''' ignores the value.
	''' </summary>
	Public ReadOnly Property AccompanistRequired As Boolean Implements ILKExamSessionApplicantViewModel.AccompanistRequired
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return False
			Else
				Return LKExamSessionApplicantModel.AccompanistRequired
			End If
		End Get
	End Property

	Public ReadOnly Property AccompanistRequired_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("AccompanistRequired", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AccompanistRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AccompanistRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - AccompanistRequired
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns 1, a non-zero amount, so AccompanistCost_Visible shows the field there;
	''' a zero would hide it under Notspecified.
	''' </summary>
	Public ReadOnly Property AccompanistCost As Decimal Implements ILKExamSessionApplicantViewModel.AccompanistCost
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return 1D
			Else
				Return LKExamSessionApplicantModel.AccompanistCost
			End If
		End Get
	End Property

	Public ReadOnly Property AccompanistCost_Formatted As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetFormattedValue("AccompanistCost", strRetVal) Then
				' {0:c} without a format provider uses the thread's current culture. For example,
				' 12.5 becomes £12.50 under en-GB and $12.50 under en-US.
				strRetVal = String.Format("{0:c}", AccompanistCost)
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AccompanistCost_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("AccompanistCost", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AccompanistCost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AccompanistCost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only a cost of exactly zero hides the field under Notspecified; any other
					' amount, negative included, shows it. For example, 0 is hidden and 0.01 is
					' shown.
					If AccompanistCost = 0 Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Boolean flag handled like AccompanistRequired: False when no model is attached, and shown by
	''' default regardless of value.
	''' </summary>
	Public ReadOnly Property CertificateRequired As Boolean Implements ILKExamSessionApplicantViewModel.CertificateRequired
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return False
			Else
				Return LKExamSessionApplicantModel.CertificateRequired
			End If
		End Get
	End Property

	Public ReadOnly Property CertificateRequired_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("CertificateRequired", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("CertificateRequired", "Certificate Required")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property CertificateRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CertificateRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - CertificateRequired
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Mirrors AccompanistCost: design-mode value 1, currency text in the current culture, and
	''' hidden at zero under Notspecified.
	''' </summary>
	Public ReadOnly Property CertificateCost As Decimal Implements ILKExamSessionApplicantViewModel.CertificateCost
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return 1D
			Else
				Return LKExamSessionApplicantModel.CertificateCost
			End If
		End Get
	End Property

	Public ReadOnly Property CertificateCost_Formatted As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetFormattedValue("CertificateCost", strRetVal) Then
				strRetVal = String.Format("{0:c}", CertificateCost)
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property CertificateCost_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("CertificateCost", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property CertificateCost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CertificateCost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If CertificateCost = 0 Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Returned as one raw string with no splitting into individual tags; an empty or Nothing value
	''' hides it under Notspecified.
	''' </summary>
	Public ReadOnly Property Tags As String Implements ILKExamSessionApplicantViewModel.Tags
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(Tags Value)"
			Else
				Return LKExamSessionApplicantModel.Tags
			End If
		End Get
	End Property

	Public ReadOnly Property Tags_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Tags", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Tags = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Read through the LKPupilActivityModel cast like ExamCentre and Subject; an unset remission
	''' yields Nothing, which hides Remission_Visible under Notspecified.
	''' </summary>
	Public ReadOnly Property Remission As Guid? Implements ILKExamSessionApplicantViewModel.Remission
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Not LKExamSessionApplicantModel Is Nothing AndAlso CType(LKExamSessionApplicantModel, LKPupilActivityModel).Remission.HasValue Then
					Return CType(LKExamSessionApplicantModel, LKPupilActivityModel).Remission
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Remission_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Remission", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Remission", "Remission")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Remission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Remission.HasValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Subsidy As Guid? Implements ILKExamSessionApplicantViewModel.Subsidy
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Unlike ExamCentre, Subject and Remission, Subsidy is read directly from
				' LKExamSessionApplicantModel without the LKPupilActivityModel cast.
				If Not LKExamSessionApplicantModel Is Nothing AndAlso LKExamSessionApplicantModel.Subsidy.HasValue Then
					Return LKExamSessionApplicantModel.Subsidy
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Subsidy_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Subsidy", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Subsidy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subsidy")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Subsidy.HasValue Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Text description kept separate from the numeric Discount. Each has its own visibility key,
	''' so one can be hidden while the other shows.
	''' </summary>
	Public ReadOnly Property DiscountDsc As String Implements ILKExamSessionApplicantViewModel.DiscountDsc
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(DiscountDsc Value)"
			Else
				Return LKExamSessionApplicantModel.DiscountDsc
			End If
		End Get
	End Property

	Public ReadOnly Property DiscountDsc_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("DiscountDsc", strRetVal) Then
				' The fallback caption matches Discount_Label, so without a user label or language
				' entry for the DiscountDsc key, both fields read the same.
				strRetVal = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property DiscountDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If DiscountDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns 1 for the same reason as the cost fields: a non-zero amount keeps
	''' Discount_Visible showing under Notspecified.
	''' </summary>
	Public ReadOnly Property Discount As Decimal Implements ILKExamSessionApplicantViewModel.Discount
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return 1D
			Else
				Return LKExamSessionApplicantModel.Discount
			End If
		End Get
	End Property

	Public ReadOnly Property Discount_Formatted As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetFormattedValue("Discount", strRetVal) Then
				strRetVal = String.Format("{0:c}", Discount)
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Discount_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Discount", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Discount", "Discount")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Discount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Discount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A zero discount hides the field under Notspecified; any non-zero amount,
					' including a negative one, shows it.
					If Discount = 0 Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Plain text passed through from the model, with the bracketed placeholder in design mode and
	''' the empty-text visibility rule under Notspecified.
	''' </summary>
	Public ReadOnly Property Narrative As String Implements ILKExamSessionApplicantViewModel.Narrative
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(Narrative Value)"
			Else
				Return LKExamSessionApplicantModel.Narrative
			End If
		End Get
	End Property

	Public ReadOnly Property Narrative_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("Narrative", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property Narrative_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Narrative")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Narrative = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ExamSessionDsc As String Implements ILKExamSessionApplicantViewModel.ExamSessionDsc
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(ExamSessionDsc Value)"
			Else
				Return LKExamSessionApplicantModel.ExamSessionDsc
			End If
		End Get
	End Property

	Public ReadOnly Property ExamSessionDsc_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ExamSessionDsc", strRetVal) Then
				' The fallback caption matches ExamSession_Label, so the session key and its
				' description share a caption unless a user label or language entry for
				' ExamSessionDsc differs.
				strRetVal = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ExamSessionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ExamSessionDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceTypeDsc As String Implements ILKExamSessionApplicantViewModel.ServiceTypeDsc
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return "(ServiceTypeDsc Value)"
			Else
				Return LKExamSessionApplicantModel.ServiceTypeDsc
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceTypeDsc_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ServiceTypeDsc", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ServiceTypeDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Byte category code passed through unchanged, with 1 in design mode. Its visibility rule
	''' never looks at the value, so a code of 0 still shows.
	''' </summary>
	Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKExamSessionApplicantViewModel.ServiceTypeCategory
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return 1
			Else
				Return LKExamSessionApplicantModel.ServiceTypeCategory
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceTypeCategory_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("ServiceTypeCategory", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - ServiceTypeCategory
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Non-nullable Guid read straight from the model; like ExamSessionGrade, there is no unset
	''' state and it is shown by default.
	''' </summary>
	Public ReadOnly Property AcademicYear As Guid Implements ILKExamSessionApplicantViewModel.AcademicYear
		Get
			If Bootstrapper.IsDesignMode() OrElse LKExamSessionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKExamSessionApplicantModel.AcademicYear
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim strRetVal As String = ""
			If Not UserGetLabelDsc("AcademicYear", strRetVal) Then
				strRetVal = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return strRetVal
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ensure these default visible properties are not part of the XML view options
					' Therefore always visible - AcademicYear
					'
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region "EnsureItemLoadedAsync"

	''' <summary>
	''' Loads only when no model is attached. If one already is, the ID argument is ignored and a
	''' new ServerReplyContext is returned without contacting the proxy, so passing a different ID
	''' does not replace the current model.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

		If Me.LKExamSessionApplicantModel Is Nothing Then

			' -----------------------------------------------------------------------------
			' Now load up the LKExamSessionApplicantModel from server/cache
			' -----------------------------------------------------------------------------

			Dim objLKExamSessionApplicantProxy As New ExamSessionApplicantProxy()
			' Await resumes on the caller's captured context, so the assignment below, which
			' raises PropertyChanged, runs there too.
			Dim objLKExamSessionApplicantLoadReply As ServerLKModelReplyContext(Of LKExamSessionApplicantModel) = Await objLKExamSessionApplicantProxy.ExamSessionApplicantLookupItemAsync(ID)
			If objLKExamSessionApplicantLoadReply.Success Then
				' Going through the property stores the model in the base slot and raises the
				' change notification. The model is set only on success, so a failed load leaves
				' it Nothing and the next call tries again.
				Me.LKExamSessionApplicantModel = objLKExamSessionApplicantLoadReply.Model
			Else
				' A failed lookup is converted to a plain ServerReplyContext, so the caller gets
				' the server's outcome instead of the fresh reply returned on the other paths.
				Return objLKExamSessionApplicantLoadReply.ToServerReplyContext()
			End If

		End If

		' -----------------------------------------------------------------------------
		' Return successful server reply
		' -----------------------------------------------------------------------------

		Return New ServerReplyContext()

	End Function

#End Region

End Class
