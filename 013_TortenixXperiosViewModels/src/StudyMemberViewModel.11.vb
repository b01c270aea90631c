' Exposes read-only, display-ready fields of a study member's linked pupil, study and previous
' study member records for UI binding. Each field follows the same pattern: a value property read
' through a nullable lookup object, a _Label property, a _Visible property, and for dates and
' coded values a _Formatted property. Each of these first gives user code (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) a chance to decide the result. Only when that
' code declines does the property fall back to a language-table label, a culture-aware format or a
' view-mode rule. In design mode the value properties return fixed literals, so a designer can
' render the view without loaded data.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberViewModel
	Implements ITaskPanelViewModel

#Region "Properties for PupilID_DoctorsAddress"
	''' <summary>
	''' Design mode returns a literal string; otherwise the value comes from PupilID_PupilLK through
	''' ?., so the result is Nothing rather than an exception when no pupil lookup is loaded. The
	''' attribute pairs the property with table tblPupil, column DoctorsAddress and a MaxLength of
	''' 1000.
	''' </summary>
	<VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
	Public ReadOnly Property PupilID_DoctorsAddress As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(DoctorsAddress Value)", PupilID_PupilLK?.DoctorsAddress)
		End Get
	End Property

	''' <summary>
	''' UserGetLabelDsc may fill strLbl through its ByRef argument and return True. Only when it
	''' returns False is the label looked up in the language table under "DoctorsAddress", with
	''' "Doctors Address" as the default text. Every _Label property in this class works the same
	''' way.
	''' </summary>
	Public ReadOnly Property PupilID_DoctorsAddress_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PupilID_DoctorsAddress", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' User code decides first: Hide and Show are final. For Notspecified, ViewOrModify mode hides
	''' the field when it has no value, and every other view mode shows it so the field stays
	''' available for entry.
	''' </summary>
	Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' VB's string = operator treats Nothing as equal to "", so both a missing
						' pupil lookup and an empty address hide the field here.
						If PupilID_DoctorsAddress = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			' Reached only when UserCodeCheckVisibility returns a value outside the three handled
			' cases, so any such value hides the field.
			Return False
		End Get
	End Property
#End Region

#Region "Properties for PupilID_DoctorsTelNo"
	''' <summary>
	''' Same lookup pattern as the address, read from the pupil record, with a MaxLength of 20.
	''' </summary>
	<VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
	Public ReadOnly Property PupilID_DoctorsTelNo As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(DoctorsTelNo Value)", PupilID_PupilLK?.DoctorsTelNo)
		End Get
	End Property

	Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PupilID_DoctorsTelNo", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' Mirrors the address rule: in ViewOrModify mode a missing or empty telephone number hides the
	''' field.
	''' </summary>
	Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						If PupilID_DoctorsTelNo = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for PupilID_AssistedPurchaseDate"
	''' <summary>
	''' Nullable Date. Design mode returns a fixed 1 Jan 2000; at runtime a missing pupil or an
	''' unset date gives Nothing.
	''' </summary>
	<VSEditor("tblPupil", "AssistedPurchaseDate")>
	Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
		Get
			Return If(Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), PupilID_PupilLK?.AssistedPurchaseDate)
		End Get
	End Property

	''' <summary>
	''' User code may supply the text through UserGetFormattedValue. Otherwise a present date is
	''' formatted as dd-MMM-yy, and a date with no value stays "". For example, 7 Sep 2023 under
	''' en-GB gives "07-Sep-23".
	''' </summary>
	Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
		Get
			Dim strFormatted As String = ""
			If (UserGetFormattedValue("PupilID_AssistedPurchaseDate", strFormatted) = False) Then
				If PupilID_AssistedPurchaseDate.HasValue Then
					' CurrentUICulture supplies the month abbreviation, so the same date reads
					' differently under different UI languages.
					strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
				End If
			End If

			Return strFormatted
		End Get
	End Property

	Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PupilID_AssistedPurchaseDate", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' The field is nullable, so emptiness is tested with Is Nothing rather
						' than by comparing with "".
						If PupilID_AssistedPurchaseDate Is Nothing Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_StudyDsc"
	''' <summary>
	''' Values from here on come from the Study_StudyLK lookup instead of the pupil lookup. A
	''' missing study gives Nothing for this string. MaxLength is 50.
	''' </summary>
	<VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
	Public ReadOnly Property Study_StudyDsc As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(StudyDsc Value)", Study_StudyLK?.StudyDsc)
		End Get
	End Property

	Public ReadOnly Property Study_StudyDsc_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_StudyDsc", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("StudyDsc", "Study")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_StudyDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StudyDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' An empty or missing study description hides the field only in
						' ViewOrModify mode.
						If Study_StudyDsc = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_StudyCode"
	''' <summary>
	''' Study code from the same lookup, with a MaxLength of 30.
	''' </summary>
	<VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
	Public ReadOnly Property Study_StudyCode As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(StudyCode Value)", Study_StudyLK?.StudyCode)
		End Get
	End Property

	Public ReadOnly Property Study_StudyCode_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_StudyCode", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("StudyCode", "Study Code")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_StudyCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StudyCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						If Study_StudyCode = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_ServiceType"
	''' <summary>
	''' Non-nullable Guid, so this property has no Nothing case to test in its visibility rule.
	''' </summary>
	<VSEditor("tblStudy", "ServiceType")>
	Public ReadOnly Property Study_ServiceType As Guid
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), Study_StudyLK?.ServiceType)
		End Get
	End Property

	Public ReadOnly Property Study_ServiceType_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_ServiceType", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' Both Notspecified branches return True, so view mode does not matter here. Only a Hide
	''' result, or an unhandled value, hides the service type.
	''' </summary>
	Public ReadOnly Property Study_ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_StartDate"
	''' <summary>
	''' Non-nullable Date. Design mode returns 1 Jan 2000.
	''' </summary>
	<VSEditor("tblStudy", "StartDate")>
	Public ReadOnly Property Study_StartDate As Date
		Get
			Return If(Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), Study_StudyLK?.StartDate)
		End Get
	End Property

	''' <summary>
	''' There is no HasValue check because the type is a plain Date, so a value is always formatted.
	''' A default Date formats as "01-Jan-01".
	''' </summary>
	Public ReadOnly Property Study_StartDate_Formatted As String
		Get
			Dim strFormatted As String = ""
			If (UserGetFormattedValue("Study_StartDate", strFormatted) = False) Then
				' For example, 3 Mar 2024 under en-GB gives "03-Mar-24".
				strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_StartDate)
			End If

			Return strFormatted
		End Get
	End Property

	Public ReadOnly Property Study_StartDate_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_StartDate", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' #12:00:00 AM# is VB's literal for the default Date (midnight on 1 Jan
						' 0001), so an unset start date hides the field in ViewOrModify mode.
						If Study_StartDate = #12:00:00 AM# Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_EndDate"
	''' <summary>
	''' Same shape as Study_StartDate, reading EndDate from the study lookup.
	''' </summary>
	<VSEditor("tblStudy", "EndDate")>
	Public ReadOnly Property Study_EndDate As Date
		Get
			Return If(Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), Study_StudyLK?.EndDate)
		End Get
	End Property

	Public ReadOnly Property Study_EndDate_Formatted As String
		Get
			Dim strFormatted As String = ""
			If (UserGetFormattedValue("Study_EndDate", strFormatted) = False) Then
				' For example, an end date of 31 Jul 2024 under en-GB gives "31-Jul-24".
				strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_EndDate)
			End If

			Return strFormatted
		End Get
	End Property

	Public ReadOnly Property Study_EndDate_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_EndDate", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_EndDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_EndDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' As with the start date, the default Date value counts as empty.
						If Study_EndDate = #12:00:00 AM# Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_AcademicYear"
	''' <summary>
	''' Guid from the study lookup. As with the service type, there is no emptiness test in its
	''' visibility rule.
	''' </summary>
	<VSEditor("tblStudy", "AcademicYear")>
	Public ReadOnly Property Study_AcademicYear As Guid
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), Study_StudyLK?.AcademicYear)
		End Get
	End Property

	Public ReadOnly Property Study_AcademicYear_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_AcademicYear", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' Shown for Notspecified in every view mode; only a Hide result, or an unhandled value, hides
	''' it.
	''' </summary>
	Public ReadOnly Property Study_AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_Instructions"
	''' <summary>
	''' Long free text with a MaxLength of 10000. A missing study gives Nothing.
	''' </summary>
	<VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
	Public ReadOnly Property Study_Instructions As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(Instructions Value)", Study_StudyLK?.Instructions)
		End Get
	End Property

	Public ReadOnly Property Study_Instructions_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_Instructions", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_Instructions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' Empty instructions hide the field only in ViewOrModify mode.
						If Study_Instructions = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_StudyStatus"
	''' <summary>
	''' A one-character status code, with "L" returned in design mode. Study_StudyStatus_Formatted
	''' turns the code into display text.
	''' </summary>
	<VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
	Public ReadOnly Property Study_StudyStatus As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "L", Study_StudyLK?.StudyStatus)
		End Get
	End Property

	''' <summary>
	''' Maps the code to fixed English text: "L" gives "Live", "P" gives "Pending", and any other
	''' code gives "". This text does not go through the language lookup that labels use, so only
	''' UserGetFormattedValue can change it.
	''' </summary>
	Public ReadOnly Property Study_StudyStatus_Formatted As String
		Get
			Dim strFormatted As String = ""
			If (UserGetFormattedValue("Study_StudyStatus", strFormatted) = False) Then
				' A missing code is turned into "" before matching, so the Select Case only ever
				' sees a real code.
				If Study_StudyStatus Is Nothing Then
					strFormatted = ""
				Else
					Select Case Study_StudyStatus
						Case "L"
							strFormatted = "Live"
						Case "P"
							strFormatted = "Pending"
						Case Else
							strFormatted = ""
					End Select
				End If
			End If

			Return strFormatted
		End Get
	End Property

	Public ReadOnly Property Study_StudyStatus_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_StudyStatus", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("StudyStatus", "Study Status")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_StudyStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StudyStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' Visibility tests the raw code, not the formatted text. An unrecognised
						' code such as "X" therefore keeps the field visible even though its
						' formatted text is "".
						If Study_StudyStatus = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Separate keys such as "Study_StudyStatus_Live" let user code hide a single status choice.
	''' Without a decision the choice is shown, whatever the view mode or current status.
	''' </summary>
	Public ReadOnly Property Study_StudyStatus_Live_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StudyStatus_Live")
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
	''' Same rule for the Pending choice, under its own key "Study_StudyStatus_Pending".
	''' </summary>
	Public ReadOnly Property Study_StudyStatus_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_StudyStatus_Pending")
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

#Region "Properties for Study_VATCode"
	''' <summary>
	''' Guid from the study lookup. Note that its default label text is "VATCode", with no space.
	''' </summary>
	<VSEditor("tblStudy", "VATCode")>
	Public ReadOnly Property Study_VATCode As Guid
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), Study_StudyLK?.VATCode)
		End Get
	End Property

	Public ReadOnly Property Study_VATCode_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_VATCode", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' As with the other Guid fields, Notspecified always shows it.
	''' </summary>
	Public ReadOnly Property Study_VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_PaymentDueBy"
	''' <summary>
	''' Non-nullable Date, handled like the start and end dates.
	''' </summary>
	<VSEditor("tblStudy", "PaymentDueBy")>
	Public ReadOnly Property Study_PaymentDueBy As Date
		Get
			Return If(Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), Study_StudyLK?.PaymentDueBy)
		End Get
	End Property

	''' <summary>
	''' Uses the same dd-MMM-yy format: 15 Jan 2025 under en-GB gives "15-Jan-25".
	''' </summary>
	Public ReadOnly Property Study_PaymentDueBy_Formatted As String
		Get
			Dim strFormatted As String = ""
			If (UserGetFormattedValue("Study_PaymentDueBy", strFormatted) = False) Then
				strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_PaymentDueBy)
			End If

			Return strFormatted
		End Get
	End Property

	Public ReadOnly Property Study_PaymentDueBy_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_PaymentDueBy", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_PaymentDueBy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_PaymentDueBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' An unset due date, equal to the default Date, hides the field in
						' ViewOrModify mode.
						If Study_PaymentDueBy = #12:00:00 AM# Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_OfferInstallments"
	''' <summary>
	''' Boolean. Design mode returns False.
	''' </summary>
	<VSEditor("tblStudy", "OfferInstallments")>
	Public ReadOnly Property Study_OfferInstallments As Boolean
		Get
			Return If(Bootstrapper.IsDesignMode = True, False, Study_StudyLK?.OfferInstallments)
		End Get
	End Property

	Public ReadOnly Property Study_OfferInstallments_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_OfferInstallments", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' The Boolean has no empty state tested here, so both Notspecified branches show it.
	''' </summary>
	Public ReadOnly Property Study_OfferInstallments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_OfferInstallments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for Study_Tags"
	''' <summary>
	''' Free-text tags from the study, with a MaxLength of 4000.
	''' </summary>
	<VSEditor("tblStudy", "Tags", MaxLength:=4000)>
	Public ReadOnly Property Study_Tags As String
		Get
			Return If(Bootstrapper.IsDesignMode = True, "(Tags Value)", Study_StudyLK?.Tags)
		End Get
	End Property

	Public ReadOnly Property Study_Tags_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_Tags", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("Tags", "Tags")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property Study_Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' Empty tags hide the field only in ViewOrModify mode.
						If Study_Tags = "" Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

	''' <summary>
	''' Archive has only a label and a visibility property, with no value property, under the key
	''' "Study_Archive".
	''' </summary>
	Public ReadOnly Property Study_Archive_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("Study_Archive", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			Else
				Return strLbl
			End If
		End Get
	End Property

	''' <summary>
	''' Shown unless user code returns Hide or an unhandled value, whatever the view mode.
	''' </summary>
	Public ReadOnly Property Study_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Study_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


#Region "Properties for PreviousStudyMember_Study"
	''' <summary>
	''' Values from here on come from PreviousStudyMember_StudyMemberLK, the study member record
	''' linked as the previous one. Study is a non-nullable Guid.
	''' </summary>
	<VSEditor("tblStudyMember", "Study")>
	Public ReadOnly Property PreviousStudyMember_Study As Guid
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), PreviousStudyMember_StudyMemberLK?.Study)
		End Get
	End Property

	Public ReadOnly Property PreviousStudyMember_Study_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PreviousStudyMember_Study", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("Study", "Study")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property PreviousStudyMember_Study_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PreviousStudyMember_Study")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for PreviousStudyMember_PupilID"
	''' <summary>
	''' Nullable Guid. When no previous member lookup is loaded, ?. gives Nothing, just as a record
	''' without a pupil does.
	''' </summary>
	<VSEditor("tblStudyMember", "PupilID")>
	Public ReadOnly Property PreviousStudyMember_PupilID As Guid?
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), PreviousStudyMember_StudyMemberLK?.PupilID)
		End Get
	End Property

	Public ReadOnly Property PreviousStudyMember_PupilID_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PreviousStudyMember_PupilID", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			Else
				Return strLbl
			End If
		End Get
	End Property

	Public ReadOnly Property PreviousStudyMember_PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PreviousStudyMember_PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOrModify Then
						' In ViewOrModify mode the field is hidden both when no previous member is
						' loaded and when that member has no pupil.
						If PreviousStudyMember_PupilID Is Nothing Then Return False Else Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property
#End Region

#Region "Properties for PreviousStudyMember_Debtor"
	''' <summary>
	''' Nullable Guid from the previous member record. It has only a value property and a label.
	''' </summary>
	<VSEditor("tblStudyMember", "Debtor")>
	Public ReadOnly Property PreviousStudyMember_Debtor As Guid?
		Get
			Return If(Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), PreviousStudyMember_StudyMemberLK?.Debtor)
		End Get
	End Property

	''' <summary>
	''' Falls back to the "Debtor" language key when user code supplies no label.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_Debtor_Label As String
		Get
			Dim strLbl As String = ""
			If (UserGetLabelDsc("PreviousStudyMember_Debtor", strLbl) = False) Then
				Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			Else
				Return strLbl
			End If
		End Get
	End Property
#End Region
End Class
