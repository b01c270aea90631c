' Exposes one debtor record's fields, read from Debtor_DebtorLK, as read-only bindable properties,
' each paired with a Label, a Visible flag and, for codes, money and dates, a Formatted string.
' Every companion property first asks a user hook (UserGetLabelDsc, UserGetFormattedValue or
' UserCodeCheckVisibility) keyed by the field name and uses built-in behaviour only when the hook
' gives no answer. Values are read through Debtor_DebtorLK on every get and are not cached, so
' they track whichever debtor is loaded. In design mode each value property returns a fixed
' sample, so designers see filled fields and list visibility does not hide them. ViewMode, shared
' by all Visible properties, decides whether empty values are hidden.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.TortenixDBEnums

Partial Public Class PaymentScheduleViewModel
	Inherits ListModifyItemBaseViewModel

	''' <summary>
	''' Single-character installment code taken from the loaded debtor; the attribute ties it to the
	''' tblDebtor InstallmentOption column with a one-character limit.
	''' </summary>
	<VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)> Public ReadOnly Property Debtor_InstallmentOption As String
		Get
			' "A" is a code that Debtor_InstallmentOption_Formatted maps, so designers show a real
			' caption rather than an empty string.
			If Bootstrapper.IsDesignMode Then Return "A"
			' The null-conditional yields Nothing when no debtor is loaded, so callers must accept
			' Nothing as well as a code.
			Return Debtor_DebtorLK?.InstallmentOption
		End Get
	End Property

	''' <summary>
	''' Turns the stored code into display text; a user override wins, otherwise the two known codes
	''' are mapped to captions.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
		Get
			Dim rtnValue As String = ""
			' A True result means the hook supplied the text in rtnValue, and the built-in mapping
			' below is skipped entirely.
			If UserGetFormattedValue("Debtor_InstallmentOption", rtnValue) = False Then
				' Nothing is checked first so that an unloaded debtor gives an empty caption
				' rather than reaching the Select.
				If Debtor_InstallmentOption Is Nothing Then
					rtnValue = ""
				Else
					' Only "A" and "I" have captions; for example "I" gives "On Invoice".
					Select Case Debtor_InstallmentOption
						Case "A"
							rtnValue = "On Application Or Offer"
						Case "I"
							rtnValue = "On Invoice"
						' Any other code, including an empty string, shows as blank rather than
						' showing the raw code.
						Case Else
							rtnValue = ""
					End Select
				End If
			End If
			Return rtnValue
		End Get
	End Property

	''' <summary>
	''' Caption for the field: a user label override if present, otherwise the language string keyed
	''' "InstallmentOption" with its English fallback.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_InstallmentOption", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
			Return rtnValue
		End Get
	End Property

	''' <summary>
	''' Decides whether the installment field is shown; explicit Hide or Show from the user hook
	''' always wins over the view-mode rule.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				' With no user rule, list views hide the field when it is blank and every other
				' view shows it.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' VB's = on strings treats Nothing as equal to "", so an unloaded debtor
						' (Nothing) and an empty code both hide the field in a list.
						Case ModelViewMode.List : If Debtor_InstallmentOption = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				' Any other enum value the hook might return hides the field, so unknown results
				' fail towards hidden.
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Visibility of the "On Application Or Offer" choice; unlike the field-level check, it does
	''' not depend on ViewMode or the current value, so it shows unless the hook says Hide.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule as the application/offer choice but keyed "Debtor_InstallmentOption_OnInvoice", so
	''' each choice can be hidden independently.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Direct-debit sort code from the loaded debtor, limited by the attribute to 8 characters;
	''' Nothing when no debtor is loaded.
	''' </summary>
	<VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)> Public ReadOnly Property Debtor_DDSortCode As String
		Get
			' The placeholder is non-empty, so in design mode the list-view rule in
			' Debtor_DDSortCode_Visible keeps the field shown.
			If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
			Return Debtor_DebtorLK?.DDSortCode
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSortCode_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDSortCode", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
			Return rtnValue
		End Get
	End Property

	''' <summary>
	''' Follows the same Hide/Show/Notspecified rule as the installment field; a Nothing or empty
	''' sort code hides the field only in list view.
	''' </summary>
	Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_DDSortCode = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Direct-debit account number, at most 8 characters per the attribute; read fresh from
	''' Debtor_DebtorLK on each get.
	''' </summary>
	<VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)> Public ReadOnly Property Debtor_DDAccountNo As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
			Return Debtor_DebtorLK?.DDAccountNo
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountNo_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDAccountNo", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' A blank or Nothing account number hides the field only when ViewMode is
						' List; edit and detail views still show it for entry.
						Case ModelViewMode.List : If Debtor_DDAccountNo = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Account holder name for the direct debit, up to 60 characters per the attribute.
	''' </summary>
	<VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)> Public ReadOnly Property Debtor_DDAccountName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
			Return Debtor_DebtorLK?.DDAccountName
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountName_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDAccountName", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_DDAccountName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Direct-debit amount as a Decimal; the design-mode value is 1 rather than 0, so the list rule
	''' that hides zero amounts does not hide it in the designer.
	''' </summary>
	<VSEditor("tblDebtor", "DDAmount")> Public ReadOnly Property Debtor_DDAmount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Debtor_DebtorLK?.DDAmount
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAmount_Formatted As String
		Get
			Dim rtnValue As String = ""
			' The "c" format applies the current culture's currency rules, e.g. 1234.5 under en-GB
			' gives "£1,234.50". This uses CurrentCulture, while the date properties below use
			' CurrentUICulture, and the two can differ.
			If UserGetFormattedValue("Debtor_DDAmount", rtnValue) = False Then rtnValue = $"{Debtor_DDAmount:c}"
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAmount_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDAmount", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDAmount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' Numeric fields count zero as empty: in a list a zero amount is hidden,
						' while any non-zero amount, including a negative one, is shown.
						Case ModelViewMode.List : If Debtor_DDAmount = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Direct-debit reference text, up to 50 characters per the attribute.
	''' </summary>
	<VSEditor("tblDebtor", "DDRef", MaxLength:=50)> Public ReadOnly Property Debtor_DDRef As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
			Return Debtor_DebtorLK?.DDRef
		End Get
	End Property

	Public ReadOnly Property Debtor_DDRef_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDRef", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_DDRef = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Nullable start date; in design mode the literal string is implicitly converted to a Date by
	''' VB, giving the designer a non-Nothing sample.
	''' </summary>
	<VSEditor("tblDebtor", "DDStartDate")> Public ReadOnly Property Debtor_DDStartDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.DDStartDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_DDStartDate", rtnValue) = False Then
				' With no value the result stays "", so an unset date shows as blank. Otherwise
				' "dd-MMM-yy" gives a two-digit day, the month abbreviation in the current UI
				' culture and a two-digit year.
				If Debtor_DDStartDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDStartDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' Nullable dates use Is Nothing instead of comparing with "", so in a list
						' only an unset date is hidden.
						Case ModelViewMode.List : If Debtor_DDStartDate Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Next scheduled direct-debit date, nullable; it follows the same design-mode sample and
	''' formatting pattern as Debtor_DDStartDate.
	''' </summary>
	<VSEditor("tblDebtor", "DDNextPaymentDate")> Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.DDNextPaymentDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_DDNextPaymentDate", rtnValue) = False Then
				' Formatting is skipped when HasValue is False, leaving the empty string.
				If Debtor_DDNextPaymentDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDNextPaymentDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_DDNextPaymentDate Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Amount last submitted for collection; like the other Decimal fields, the list view hides it
	''' when zero.
	''' </summary>
	<VSEditor("tblDebtor", "DDSubmittedAmount")> Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Debtor_DebtorLK?.DDSubmittedAmount
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
		Get
			Dim rtnValue As String = ""
			' Same currency formatting as Debtor_DDAmount_Formatted, so a user hook can override
			' it per field by the key "Debtor_DDSubmittedAmount".
			If UserGetFormattedValue("Debtor_DDSubmittedAmount", rtnValue) = False Then rtnValue = $"{Debtor_DDSubmittedAmount:c}"
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDSubmittedAmount", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' A zero submitted amount is hidden in lists, so a debtor with nothing
						' submitted shows no value in this column.
						Case ModelViewMode.List : If Debtor_DDSubmittedAmount = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Date the direct debit was last submitted; Nothing when no debtor is loaded or the date is
	''' unset.
	''' </summary>
	<VSEditor("tblDebtor", "DDSubmittedDate")> Public ReadOnly Property Debtor_DDSubmittedDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.DDSubmittedDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_DDSubmittedDate", rtnValue) = False Then
				' The explicit CurrentUICulture means month abbreviations follow the
				' user-interface language rather than the formatting culture.
				If Debtor_DDSubmittedDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_DDSubmittedDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_DDSubmittedDate Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Gift Aid agreement date from the loaded debtor, nullable like the other dates and handled by
	''' the same pattern.
	''' </summary>
	<VSEditor("tblDebtor", "GiftAidAgreementDate")> Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.GiftAidAgreementDate
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_GiftAidAgreementDate", rtnValue) = False Then
				If Debtor_GiftAidAgreementDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
		Get
			Dim rtnValue As String = ""
			' Falls back to the language string keyed "GiftAidAgreementDate" when no user label
			' exists.
			If UserGetLabelDsc("Debtor_GiftAidAgreementDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' In a list, debtors with no agreement date show nothing in this column.
						Case ModelViewMode.List : If Debtor_GiftAidAgreementDate Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Date of the most recent payment reminder; the design mode sample is the same fixed date used
	''' by the other date fields.
	''' </summary>
	<VSEditor("tblDebtor", "LastPaymentReminder")> Public ReadOnly Property Debtor_LastPaymentReminder As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.LastPaymentReminder
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_LastPaymentReminder", rtnValue) = False Then
				' A user hook returning True replaces this date format entirely, even when the
				' date is unset.
				If Debtor_LastPaymentReminder.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_LastPaymentReminder", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModelViewMode.List : If Debtor_LastPaymentReminder Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Debtor's outstanding balance as a Decimal; the design-mode value is 1, so the field stays
	''' visible in designer lists.
	''' </summary>
	<VSEditor("tblDebtor", "OutstandingBalance")> Public ReadOnly Property Debtor_OutstandingBalance As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Debtor_DebtorLK?.OutstandingBalance
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
		Get
			Dim rtnValue As String = ""
			' Currency-formatted through the current culture unless the
			' "Debtor_OutstandingBalance" hook supplies its own text.
			If UserGetFormattedValue("Debtor_OutstandingBalance", rtnValue) = False Then rtnValue = $"{Debtor_OutstandingBalance:c}"
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_OutstandingBalance", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' A zero balance hides the field in lists, but a negative (credit) balance
						' is non-zero and stays visible.
						Case ModelViewMode.List : If Debtor_OutstandingBalance = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Total of scheduled payments as a Decimal, shown as currency by
	''' Debtor_ScheduledPayments_Formatted.
	''' </summary>
	<VSEditor("tblDebtor", "ScheduledPayments")> Public ReadOnly Property Debtor_ScheduledPayments As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Debtor_DebtorLK?.ScheduledPayments
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_ScheduledPayments", rtnValue) = False Then rtnValue = $"{Debtor_ScheduledPayments:c}"
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_ScheduledPayments", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' As with the other amounts, exactly zero means empty for list-view
						' visibility.
						Case ModelViewMode.List : If Debtor_ScheduledPayments = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Date of the debtor's most recent invoice, nullable; used by Formatted and Visible as for the
	''' other dates.
	''' </summary>
	<VSEditor("tblDebtor", "LastInvoiceDate")> Public ReadOnly Property Debtor_LastInvoiceDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.LastInvoiceDate
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_LastInvoiceDate", rtnValue) = False Then
				' An unset invoice date leaves the result as "" rather than a formatted default
				' date.
				If Debtor_LastInvoiceDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
		Get
			Dim rtnValue As String = ""
			If UserGetLabelDsc("Debtor_LastInvoiceDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						' The list view hides the column for debtors that have never been invoiced
						' (Nothing).
						Case ModelViewMode.List : If Debtor_LastInvoiceDate Is Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Date of the debtor's most recent payment, read from Debtor_DebtorLK; it shares the
	''' design-mode sample and null handling of the other dates.
	''' </summary>
	<VSEditor("tblDebtor", "LastPaymentDate")> Public ReadOnly Property Debtor_LastPaymentDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return Debtor_DebtorLK?.LastPaymentDate
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
		Get
			Dim rtnValue As String = ""
			If UserGetFormattedValue("Debtor_LastPaymentDate", rtnValue) = False Then
				' Same dd-MMM-yy formatting under CurrentUICulture as the other dates; an unset
				' value stays blank.
				If Debtor_LastPaymentDate.HasValue = True Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
			End If
			Return rtnValue
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Label As String
		Get
			Dim rtnValue As String = ""
			' Label lookup falls back to the language key "LastPaymentDate" with the English text
			' "Last Payment Date".
			If UserGetLabelDsc("Debtor_LastPaymentDate", rtnValue) = False Then rtnValue = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
			Return rtnValue
		End Get
	End Property

End Class
