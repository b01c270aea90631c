' Exposes configuration settings held by LKConfigurationModel to views as read-only bindable
' properties. Most settings have a value getter plus _Label and _Visible companions, and the dates
' and the teacher-travel choice also have a _Formatted one. A value getter returns a fixed sample
' while Bootstrapper.IsDesignMode is set or no model is loaded, and otherwise returns the model's
' value. Labels and formatted text first ask UserGetLabelDsc or UserGetFormattedValue for a
' user-defined result and only then fall back to XperiosLanguage or built-in formatting.
' Visibility maps UserCodeCheckVisibility for the setting's key: Hide and unrecognised results
' hide, Show shows, and Notspecified either shows or depends on the value being non-empty,
' non-zero or present. The getters keep no state of their own and can be read in any order.
Partial Public Class LKConfigurationViewModel
	Inherits LKBaseViewModel
	Implements ILKConfigurationViewModel


#Region "Views: ViewModel Properties"

	''' <summary>
	''' This visibility has no configuration value behind it, so only the user code decides.
	''' Notspecified counts as shown, and a result outside the three known enum members falls to
	''' Case Else and hides.
	''' </summary>
	Public ReadOnly Property Modules_TimeManager_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_TimeManager")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same rule as the time manager module under the key "Modules_Vision": only an explicit Hide
	''' or an unrecognised result hides it.
	''' </summary>
	Public ReadOnly Property Modules_Vision_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Vision")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Resolved under the key "Modules_Rapport". The key string must stay in step with whatever
	''' user visibility entries exist, because a mismatch simply yields Notspecified-style defaults
	''' from the user code.
	''' </summary>
	Public ReadOnly Property Modules_Rapport_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Rapport")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Resolved under "Modules_Exams", with the default of showing the module when nothing is
	''' specified.
	''' </summary>
	Public ReadOnly Property Modules_Exams_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Modules_Exams")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns False in design mode or when no model is loaded, so bindings never dereference a
	''' missing model.
	''' </summary>
	Public ReadOnly Property ManualDebtorAccountNo As Boolean Implements ILKConfigurationViewModel.ManualDebtorAccountNo
		Get
			' IsDesignMode is tested first, and OrElse short-circuits, so the designer never
			' touches LKConfigurationModel. A Nothing model at runtime takes the same default
			' branch rather than throwing.
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return False
			Else
				Return LKConfigurationModel.ManualDebtorAccountNo
			End If
		End Get
	End Property
	''' <summary>
	''' A user-defined label from UserGetLabelDsc wins. If none is found, the language string for
	''' the same key is used, with the English text as the fallback when no translation exists.
	''' </summary>
	Public ReadOnly Property ManualDebtorAccountNo_Label As String
		Get
			Dim strLabel As String = ""
			' When UserGetLabelDsc returns True, strLabel is returned as UserGetLabelDsc left it
			' and the language lookup is skipped.
			If Not UserGetLabelDsc("ManualDebtorAccountNo", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ManualDebtorAccountNo", "Manual Debtor Account No")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' For this flag, Notspecified shows the field even when the value is False, so an unset option
	''' stays visible.
	''' </summary>
	Public ReadOnly Property ManualDebtorAccountNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ManualDebtorAccountNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' In design mode or with no model, a bracketed placeholder is returned so the designer shows
	''' readable sample text.
	''' </summary>
	Public ReadOnly Property DLInvoiceNoPrefix As String Implements ILKConfigurationViewModel.DLInvoiceNoPrefix
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				' Because this branch also covers a Nothing model at runtime, the placeholder is
				' non-empty and DLInvoiceNoPrefix_Visible would then show the field when
				' unspecified.
				Return "(DLInvoiceNoPrefix Value)"
			Else
				Return LKConfigurationModel.DLInvoiceNoPrefix
			End If
		End Get
	End Property
	Public ReadOnly Property DLInvoiceNoPrefix_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("DLInvoiceNoPrefix", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("DLInvoiceNoPrefix", "DLInvoice No Prefix")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Unlike the flag settings, this text setting hides itself under Notspecified when there is no
	''' prefix to display.
	''' </summary>
	Public ReadOnly Property DLInvoiceNoPrefix_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DLInvoiceNoPrefix")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' VB string equality treats Nothing as equal to "", so both an empty prefix
					' and a Nothing prefix from the model hide the field.
					If DLInvoiceNoPrefix = "" Then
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
	''' The design-time sample is 1 rather than 0, so the zero test in SwitchBackToHomeDelay_Visible
	''' keeps the field visible in the designer.
	''' </summary>
	Public ReadOnly Property SwitchBackToHomeDelay As Integer Implements ILKConfigurationViewModel.SwitchBackToHomeDelay
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.SwitchBackToHomeDelay
			End If
		End Get
	End Property
	Public ReadOnly Property SwitchBackToHomeDelay_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SwitchBackToHomeDelay", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SwitchBackToHomeDelay", "Switch Back To Home Delay")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property SwitchBackToHomeDelay_Visible As Boolean
		Get
			' Only an exact zero hides the field under Notspecified. A negative delay such as -5
			' is non-zero and is still shown.
			Select Case UserCodeCheckVisibility("SwitchBackToHomeDelay")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For example, a model value of 0 gives False here, while 30 gives True.
					If SwitchBackToHomeDelay = 0 Then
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
	''' Integer setting whose design-time and no-model sample is 1.
	''' </summary>
	Public ReadOnly Property SwitchToNextYearMonthNo As Integer Implements ILKConfigurationViewModel.SwitchToNextYearMonthNo
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.SwitchToNextYearMonthNo
			End If
		End Get
	End Property
	Public ReadOnly Property SwitchToNextYearMonthNo_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SwitchToNextYearMonthNo", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo", "Switch To Next Year Month No")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property SwitchToNextYearMonthNo_Visible As Boolean
		Get
			' Like the delay above, a value of 0 hides the field when visibility is unspecified,
			' and any other value shows it.
			Select Case UserCodeCheckVisibility("SwitchToNextYearMonthNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If SwitchToNextYearMonthNo = 0 Then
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
	''' Text setting with a bracketed placeholder for design mode or a missing model.
	''' </summary>
	Public ReadOnly Property GiftAidAgreeText As String Implements ILKConfigurationViewModel.GiftAidAgreeText
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "(GiftAidAgreeText Value)"
			Else
				Return LKConfigurationModel.GiftAidAgreeText
			End If
		End Get
	End Property
	Public ReadOnly Property GiftAidAgreeText_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("GiftAidAgreeText", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("GiftAidAgreeText", "Gift Aid Agree Text")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Under Notspecified an empty or Nothing agree text hides the field. Explicit Show displays it
	''' even when empty.
	''' </summary>
	Public ReadOnly Property GiftAidAgreeText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GiftAidAgreeText")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If GiftAidAgreeText = "" Then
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
	''' Companion text to GiftAidAgreeText, following the same placeholder rule.
	''' </summary>
	Public ReadOnly Property GiftAidDisagreeText As String Implements ILKConfigurationViewModel.GiftAidDisagreeText
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "(GiftAidDisagreeText Value)"
			Else
				Return LKConfigurationModel.GiftAidDisagreeText
			End If
		End Get
	End Property
	Public ReadOnly Property GiftAidDisagreeText_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("GiftAidDisagreeText", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("GiftAidDisagreeText", "Gift Aid Disagree Text")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Visibility mirrors GiftAidAgreeText_Visible, so each of the two texts can be hidden
	''' independently when it is blank.
	''' </summary>
	Public ReadOnly Property GiftAidDisagreeText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GiftAidDisagreeText")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If GiftAidDisagreeText = "" Then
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
	''' Byte setting; the design-time and no-model sample is 1.
	''' </summary>
	Public ReadOnly Property DDFirstMonth As Byte Implements ILKConfigurationViewModel.DDFirstMonth
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.DDFirstMonth
			End If
		End Get
	End Property
	Public ReadOnly Property DDFirstMonth_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("DDFirstMonth", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("DDFirstMonth", "DDFirst Month")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Unlike the Integer settings, this Byte setting is shown under Notspecified whatever its
	''' value, including 0.
	''' </summary>
	Public ReadOnly Property DDFirstMonth_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DDFirstMonth")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte setting with sample 1 in design mode or when no model is loaded.
	''' </summary>
	Public ReadOnly Property DDDayOfMonth As Byte Implements ILKConfigurationViewModel.DDDayOfMonth
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.DDDayOfMonth
			End If
		End Get
	End Property
	Public ReadOnly Property DDDayOfMonth_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("DDDayOfMonth", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("DDDayOfMonth", "DDDay Of Month")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Always shown when unspecified; no value test is applied.
	''' </summary>
	Public ReadOnly Property DDDayOfMonth_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DDDayOfMonth")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte setting read straight from the model outside design mode.
	''' </summary>
	Public ReadOnly Property TermlyAdvancePaymentDays As Byte Implements ILKConfigurationViewModel.TermlyAdvancePaymentDays
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.TermlyAdvancePaymentDays
			End If
		End Get
	End Property
	Public ReadOnly Property TermlyAdvancePaymentDays_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("TermlyAdvancePaymentDays", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("TermlyAdvancePaymentDays", "Termly Advance Payment Days")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Shown under Notspecified regardless of value, like the other Byte settings here.
	''' </summary>
	Public ReadOnly Property TermlyAdvancePaymentDays_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TermlyAdvancePaymentDays")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte setting with the same design-time sample of 1.
	''' </summary>
	Public ReadOnly Property MonthlyAdvancePaymentDays As Byte Implements ILKConfigurationViewModel.MonthlyAdvancePaymentDays
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.MonthlyAdvancePaymentDays
			End If
		End Get
	End Property
	Public ReadOnly Property MonthlyAdvancePaymentDays_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("MonthlyAdvancePaymentDays", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("MonthlyAdvancePaymentDays", "Monthly Advance Payment Days")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property MonthlyAdvancePaymentDays_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MonthlyAdvancePaymentDays")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte setting, so the model value is limited to 0 through 255 by its type.
	''' </summary>
	Public ReadOnly Property MaxNumberOfMonthlyInstallments As Byte Implements ILKConfigurationViewModel.MaxNumberOfMonthlyInstallments
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.MaxNumberOfMonthlyInstallments
			End If
		End Get
	End Property
	Public ReadOnly Property MaxNumberOfMonthlyInstallments_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("MaxNumberOfMonthlyInstallments", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("MaxNumberOfMonthlyInstallments", "Max Number Of Monthly Installments")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' No value test under Notspecified, so 0 installments still shows the field.
	''' </summary>
	Public ReadOnly Property MaxNumberOfMonthlyInstallments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MaxNumberOfMonthlyInstallments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Nullable date; design mode and a missing model yield a fixed sample date so the formatted
	''' and visibility companions have a value to work with.
	''' </summary>
	Public ReadOnly Property CurrentPayclaimPeriodEnds As Date? Implements ILKConfigurationViewModel.CurrentPayclaimPeriodEnds
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "01-Jan-2000"
			Else
				' The runtime branch passes the model date through only when it has a value and
				' returns Nothing otherwise. CurrentPayclaimPeriodEnds_Formatted turns that
				' Nothing into an empty string, and CurrentPayclaimPeriodEnds_Visible hides under
				' Notspecified.
				If LKConfigurationModel IsNot Nothing _
					AndAlso LKConfigurationModel.CurrentPayclaimPeriodEnds.HasValue Then
					Return LKConfigurationModel.CurrentPayclaimPeriodEnds
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	''' <summary>
	''' A user-supplied formatted value from UserGetFormattedValue takes priority over the built-in
	''' date format.
	''' </summary>
	Public ReadOnly Property CurrentPayclaimPeriodEnds_Formatted As String
		Get
			Dim strFormatted As String = ""
			' If no user format applies and the date is Nothing, strFormatted keeps its initial
			' empty string.
			If Not UserGetFormattedValue("CurrentPayclaimPeriodEnds", strFormatted) Then
				If CurrentPayclaimPeriodEnds.HasValue Then
					' Formats with a two-digit day, the month abbreviation of the current UI
					' culture, and a two-digit year, so the month text follows the UI language
					' rather than the formatting culture.
					strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CurrentPayclaimPeriodEnds)
				End If
			End If
			Return strFormatted
		End Get
	End Property
	Public ReadOnly Property CurrentPayclaimPeriodEnds_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("CurrentPayclaimPeriodEnds", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("CurrentPayclaimPeriodEnds", "Current Payclaim Period Ends")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Under Notspecified the field is hidden when no period end date is set.
	''' </summary>
	Public ReadOnly Property CurrentPayclaimPeriodEnds_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CurrentPayclaimPeriodEnds")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not CurrentPayclaimPeriodEnds.HasValue Then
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
	''' Holds a CalculateTeacherTravelEnum value as a Byte. The design-time and no-model sample is
	''' 0, which CalculateTeacherTravel_Formatted then matches against the enum cases.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel As Byte Implements ILKConfigurationViewModel.CalculateTeacherTravel
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 0
			Else
				Return LKConfigurationModel.CalculateTeacherTravel
			End If
		End Get
	End Property
	''' <summary>
	''' A user-formatted value wins. Otherwise the Byte is mapped to a fixed English description.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel_Formatted As String
		Get
			Dim strFormatted As String = ""
			If Not UserGetFormattedValue("CalculateTeacherTravel", strFormatted) Then
				' Each case returns immediately, so strFormatted is only returned when
				' UserGetFormattedValue succeeded. These descriptions are fixed English text and
				' are not looked up through XperiosLanguage, unlike the labels.
				Select Case CalculateTeacherTravel
					Case ConfigurationModel.CalculateTeacherTravelEnum.None
						Return "None"
					Case ConfigurationModel.CalculateTeacherTravelEnum.HomeToHome
						Return "Home to Home"
					Case ConfigurationModel.CalculateTeacherTravelEnum.TravelBaseToTravelBase
						Return "Travel Base to Travel Base"
					Case Else
						Return "" ' This should not happen!
				End Select
			End If
			Return strFormatted
		End Get
	End Property
	Public ReadOnly Property CalculateTeacherTravel_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("CalculateTeacherTravel", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("CalculateTeacherTravel", "Calculate Teacher Travel")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Visibility of the whole teacher-travel setting; shown when unspecified.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CalculateTeacherTravel")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Each travel option has its own visibility key, independent of
	''' CalculateTeacherTravel_Visible, so hiding one option leaves the others and the field itself
	''' unaffected.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel_None_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CalculateTeacherTravel_None")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Visibility of the HomeToHome option under its own key, shown by default.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel_HomeToHome_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CalculateTeacherTravel_HomeToHome")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Visibility of the TravelBaseToTravelBase option under its own key, shown by default.
	''' </summary>
	Public ReadOnly Property CalculateTeacherTravel_TravelBaseToTravelBase_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CalculateTeacherTravel_TravelBaseToTravelBase")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte setting with sample 1 in design mode or without a model.
	''' </summary>
	Public ReadOnly Property PayClaimIncludeMonths As Byte Implements ILKConfigurationViewModel.PayClaimIncludeMonths
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.PayClaimIncludeMonths
			End If
		End Get
	End Property
	Public ReadOnly Property PayClaimIncludeMonths_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("PayClaimIncludeMonths", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("PayClaimIncludeMonths", "Pay Claim Include Months")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Shown under Notspecified regardless of the month count.
	''' </summary>
	Public ReadOnly Property PayClaimIncludeMonths_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PayClaimIncludeMonths")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Text setting; the placeholder appears in the designer and whenever no model is loaded.
	''' </summary>
	Public ReadOnly Property InvoiceFooter As String Implements ILKConfigurationViewModel.InvoiceFooter
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "(InvoiceFooter Value)"
			Else
				Return LKConfigurationModel.InvoiceFooter
			End If
		End Get
	End Property
	Public ReadOnly Property InvoiceFooter_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("InvoiceFooter", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("InvoiceFooter", "Invoice Footer")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Under Notspecified an empty or Nothing footer hides the field, so blank configuration does
	''' not leave an empty labelled area.
	''' </summary>
	Public ReadOnly Property InvoiceFooter_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InvoiceFooter")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If InvoiceFooter = "" Then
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
	''' Text setting following the same placeholder rule as InvoiceFooter.
	''' </summary>
	Public ReadOnly Property PaymentInfo As String Implements ILKConfigurationViewModel.PaymentInfo
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "(PaymentInfo Value)"
			Else
				Return LKConfigurationModel.PaymentInfo
			End If
		End Get
	End Property
	Public ReadOnly Property PaymentInfo_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("PaymentInfo", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("PaymentInfo", "Payment Info")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Hidden under Notspecified when the payment text is empty or Nothing.
	''' </summary>
	Public ReadOnly Property PaymentInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PaymentInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PaymentInfo = "" Then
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
	''' Flag defaulting to False in design mode or with no model.
	''' </summary>
	Public ReadOnly Property SendPaymentScheduleChangedEmail As Boolean Implements ILKConfigurationViewModel.SendPaymentScheduleChangedEmail
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return False
			Else
				Return LKConfigurationModel.SendPaymentScheduleChangedEmail
			End If
		End Get
	End Property
	Public ReadOnly Property SendPaymentScheduleChangedEmail_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SendPaymentScheduleChangedEmail", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail", "Send Payment Schedule Changed Email")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Shown under Notspecified even when the flag is False.
	''' </summary>
	Public ReadOnly Property SendPaymentScheduleChangedEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SendPaymentScheduleChangedEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Flag defaulting to False when there is no model to read.
	''' </summary>
	Public ReadOnly Property SendPaymentScheduleStatusEmail As Boolean Implements ILKConfigurationViewModel.SendPaymentScheduleStatusEmail
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return False
			Else
				Return LKConfigurationModel.SendPaymentScheduleStatusEmail
			End If
		End Get
	End Property
	Public ReadOnly Property SendPaymentScheduleStatusEmail_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SendPaymentScheduleStatusEmail", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SendPaymentScheduleStatusEmail", "Send Payment Schedule Status Email")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property SendPaymentScheduleStatusEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SendPaymentScheduleStatusEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Flag defaulting to False in design mode or without a model.
	''' </summary>
	Public ReadOnly Property SendFeesAppliedEmailToIndividuals As Boolean Implements ILKConfigurationViewModel.SendFeesAppliedEmailToIndividuals
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return False
			Else
				Return LKConfigurationModel.SendFeesAppliedEmailToIndividuals
			End If
		End Get
	End Property
	Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SendFeesAppliedEmailToIndividuals", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals", "Send Fees Applied Email To Individuals")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Visibility is independent of SendFeesAppliedEmailToOrganisation_Visible, so either recipient
	''' option can be hidden alone.
	''' </summary>
	Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SendFeesAppliedEmailToIndividuals")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Flag defaulting to False in design mode or without a model.
	''' </summary>
	Public ReadOnly Property SendFeesAppliedEmailToOrganisation As Boolean Implements ILKConfigurationViewModel.SendFeesAppliedEmailToOrganisation
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return False
			Else
				Return LKConfigurationModel.SendFeesAppliedEmailToOrganisation
			End If
		End Get
	End Property
	Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("SendFeesAppliedEmailToOrganisation", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation", "Send Fees Applied Email To Organisation")
			End If
			Return strLabel
		End Get
	End Property
	Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SendFeesAppliedEmailToOrganisation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Nullable date with the same sample-date and pass-through rules as CurrentPayclaimPeriodEnds.
	''' </summary>
	Public ReadOnly Property LastDDSubmission As Date? Implements ILKConfigurationViewModel.LastDDSubmission
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return "01-Jan-2000"
			Else
				' A model date without a value becomes Nothing here, which makes
				' LastDDSubmission_Formatted return "" and LastDDSubmission_Visible hide the field
				' under Notspecified.
				If LKConfigurationModel IsNot Nothing _
					AndAlso LKConfigurationModel.LastDDSubmission.HasValue Then
					Return LKConfigurationModel.LastDDSubmission
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	''' <summary>
	''' Formatting follows the same order as the period-end date: a user-formatted value first, then
	''' the dd-MMM-yy pattern in the UI culture.
	''' </summary>
	Public ReadOnly Property LastDDSubmission_Formatted As String
		Get
			Dim strFormatted As String = ""
			If Not UserGetFormattedValue("LastDDSubmission", strFormatted) Then
				If LastDDSubmission.HasValue Then
					strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastDDSubmission)
				End If
			End If
			Return strFormatted
		End Get
	End Property
	Public ReadOnly Property LastDDSubmission_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("LastDDSubmission", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("LastDDSubmission", "Last DDSubmission")
			End If
			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Hidden under Notspecified until a submission date exists.
	''' </summary>
	Public ReadOnly Property LastDDSubmission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastDDSubmission")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not LastDDSubmission.HasValue Then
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
	''' Integer setting with sample 1 in design mode or when no model is loaded.
	''' </summary>
	Public ReadOnly Property DebtorReminderPeriod As Integer Implements ILKConfigurationViewModel.DebtorReminderPeriod
		Get
			If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
				Return 1
			Else
				Return LKConfigurationModel.DebtorReminderPeriod
			End If
		End Get
	End Property
	''' <summary>
	''' Uses the same label lookup order: user label first, then the language string with English
	''' fallback.
	''' </summary>
	Public ReadOnly Property DebtorReminderPeriod_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("DebtorReminderPeriod", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("DebtorReminderPeriod", "Debtor Reminder Period")
			End If
			Return strLabel
		End Get
	End Property
#End Region

End Class
