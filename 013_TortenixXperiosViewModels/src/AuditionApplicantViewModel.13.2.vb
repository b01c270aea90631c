' Exposes fields of the debtor lookup object Debtor_DebtorLK on the audition applicant view model
' as read-only, display-ready properties. Each field has up to four companions: a raw value, a
' formatted string, a label and a visibility flag. Raw getters return a fixed sample value in
' design mode; otherwise they read through the lookup with null-conditional access, so a missing
' lookup gives Nothing, zero or False. Formatted, label and visibility getters first consult the
' user-code hooks and fall back to built-in rules only when the hook declines, so hook results
' always win.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
	Inherits PupilActivityViewModel

#Region "lkDebtor - LK First - FN Last"

	''' <summary>
	''' Visibility is decided in a fixed order. An explicit Hide or Show from
	''' UserCodeCheckVisibility is final. Only NotSet lets the view mode and the data decide.
	''' </summary>
	Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
		Get
			' The key passed here is the property name without the _Visible suffix, matching the
			' key style used by the label and format hooks.
			Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					' Only Minimal mode hides empty values. With no start date, Minimal mode
					' returns False, while every other view mode still returns True and shows the
					' empty field.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						If Debtor_DDStartDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				' Any enum value other than the three handled ones hides the field rather than
				' showing it.
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The attribute pairs this property with table tblDebtor and column DDNextPaymentDate. The
	''' same pattern repeats for every raw value below.
	''' </summary>
	<VSEditor("tblDebtor", "DDNextPaymentDate")>
	Public ReadOnly Property [Debtor_DDNextPaymentDate] As Date?
		Get
			' In design mode a constant date is returned, so a designer can render the field
			' without a loaded debtor.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' The ?. operator yields Nothing when Debtor_DebtorLK is Nothing, so a missing lookup
			' and an unset date look the same to the callers below.
			Return Debtor_DebtorLK?.DDNextPaymentDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
		Get
			Dim val As String = ""
			' If the hook returns True, val is returned exactly as the hook left it. The built-in
			' format is applied only when the hook returns False.
			If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", val) Then
				If Debtor_DDNextPaymentDate IsNot Nothing Then
					' The date becomes a two-digit day, an abbreviated month name and a two-digit
					' year joined by hyphens. The month name comes from CurrentUICulture rather
					' than CurrentCulture. A Nothing date skips this step and leaves val as "".
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
		Get
			Dim val As String = ""
			' A True result from the label hook keeps its text. Otherwise the language table is
			' asked for key DDNextPaymentDate, with the English text as the default.
			If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", val) Then
				val = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' A Nothing date counts as empty, so in Minimal mode this field hides
						' whenever the debtor lookup is missing.
						If Debtor_DDNextPaymentDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Unlike the dates, this amount is a non-nullable Decimal. A missing lookup or a null amount
	''' becomes 0D through If(..., 0D).
	''' </summary>
	<VSEditor("tblDebtor", "DDSubmittedAmount")>
	Public ReadOnly Property [Debtor_DDSubmittedAmount] As Decimal
		Get
			' In design mode the sample amount is 1, so the currency format has a visible value to
			' render.
			If Bootstrapper.IsDesignMode Then Return 1
			Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", val) Then
				' String.Format is called without a culture here, so "c" uses the thread's
				' CurrentCulture. The date fields use CurrentUICulture, and the two can disagree
				' when the thread's cultures differ.
				val = String.Format("{0:c}", Debtor_DDSubmittedAmount)
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", val) Then
				val = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' Because a missing lookup is reported as 0, Minimal mode hides both a
						' genuine zero amount and a debtor that could not be read.
						If Debtor_DDSubmittedAmount = 0 Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "DDSubmittedDate")>
	Public ReadOnly Property [Debtor_DDSubmittedDate] As Date?
		Get
			' This uses the same design-mode sample date as the other date fields, so all date
			' columns preview identically.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Return Debtor_DebtorLK?.DDSubmittedDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_DDSubmittedDate", val) Then
				If Debtor_DDSubmittedDate IsNot Nothing Then
					' An unset submitted date leaves the formatted text as an empty string, not a
					' placeholder.
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_DDSubmittedDate", val) Then
				val = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' A missing submitted date hides the field only in Minimal mode. Other
						' modes show an empty field.
						If Debtor_DDSubmittedDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "GiftAidAgreementDate")>
	Public ReadOnly Property [Debtor_GiftAidAgreementDate] As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' The value is read through the same lookup object as the direct debit fields, so all
			' of them become Nothing together when the lookup is absent.
			Return Debtor_DebtorLK?.GiftAidAgreementDate
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", val) Then
				If Debtor_GiftAidAgreementDate IsNot Nothing Then
					' The format matches the other dates, so the abbreviated month name follows
					' the UI culture.
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
				End If
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", val) Then
				' The language key is the bare column name, without the Debtor_ prefix that the
				' hooks receive.
				val = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' In Minimal mode this field stays visible only when an agreement date is
						' present.
						If Debtor_GiftAidAgreementDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "LastPaymentReminder")>
	Public ReadOnly Property [Debtor_LastPaymentReminder] As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' A Nothing reminder date here means either that no reminder is recorded or that no
			' lookup is loaded.
			Return Debtor_DebtorLK?.LastPaymentReminder
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_LastPaymentReminder", val) Then
				If Debtor_LastPaymentReminder IsNot Nothing Then
					' Formatting runs only when the hook declines and a date exists. Otherwise val
					' stays "".
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_LastPaymentReminder", val) Then
				val = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' An absent reminder date hides the field only in Minimal mode.
						If Debtor_LastPaymentReminder Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "OutstandingBalance")>
	Public ReadOnly Property [Debtor_OutstandingBalance] As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' A null balance is reported as 0D, the same as a settled balance.
			Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_OutstandingBalance", val) Then
				' The currency text uses the current culture's symbol, separators and decimal
				' places. Negative balances use that culture's negative currency pattern.
				val = String.Format("{0:c}", Debtor_OutstandingBalance)
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_OutstandingBalance_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_OutstandingBalance", val) Then
				val = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' A zero balance hides in Minimal mode even when a debtor is loaded,
						' because zero and missing are not told apart.
						If Debtor_OutstandingBalance = 0 Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "ScheduledPayments")>
	Public ReadOnly Property [Debtor_ScheduledPayments] As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' A missing lookup or a null value gives 0D, the same as the other amounts.
			Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_ScheduledPayments", val) Then
				' As with the other amounts, the hook can replace the culture-based currency text
				' entirely.
				val = String.Format("{0:c}", Debtor_ScheduledPayments)
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_ScheduledPayments_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_ScheduledPayments", val) Then
				val = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' In Minimal mode this field shows only for a non-zero scheduled amount.
						If Debtor_ScheduledPayments = 0 Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "LastInvoiceDate")>
	Public ReadOnly Property [Debtor_LastInvoiceDate] As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' Nothing flows straight through to the formatter and the visibility check below.
			Return Debtor_DebtorLK?.LastInvoiceDate
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_LastInvoiceDate", val) Then
				If Debtor_LastInvoiceDate IsNot Nothing Then
					' The text is empty when no invoice date exists, and Minimal mode hides the
					' field in that case.
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_LastInvoiceDate", val) Then
				val = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' Emptiness here is tested on the raw nullable date, not on the formatted
						' text, so a hook that returns custom text does not affect this check.
						If Debtor_LastInvoiceDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDebtor", "LastPaymentDate")>
	Public ReadOnly Property [Debtor_LastPaymentDate] As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			' This reads from the same lookup as the other debtor fields, with no caching, so each
			' access reads the lookup again.
			Return Debtor_DebtorLK?.LastPaymentDate
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_LastPaymentDate", val) Then
				If Debtor_LastPaymentDate IsNot Nothing Then
					' This uses the same date pattern and culture as the other dates in the group.
					val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_LastPaymentDate_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_LastPaymentDate", val) Then
				val = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' An absent last payment date hides the field only in Minimal mode.
						If Debtor_LastPaymentDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength:=1 limits this column to a single-character status code, which the formatter below
	''' maps to a caption.
	''' </summary>
	<VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
	Public ReadOnly Property [Debtor_LastCardPaymentStatus] As String
		Get
			' The design-mode sample "E" makes previews show the "Card Expired" caption.
			If Bootstrapper.IsDesignMode Then Return "E"
			Return Debtor_DebtorLK?.LastCardPaymentStatus
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
		Get
			Dim val As String = ""
			If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", val) Then
				' A Nothing status gives "" before the Select Case runs, so no code is compared
				' against Nothing.
				If Debtor_LastCardPaymentStatus Is Nothing Then
					val = ""
				Else
					' Each known code maps to a fixed English caption that is not passed through
					' XperiosLanguage. Any other code, including "", gives an empty string.
					Select Case Debtor_LastCardPaymentStatus
						Case "E" : val = "Card Expired"
						Case "F" : val = "Failed"
						Case "P" : val = "Pending"
						Case "S" : val = "Successful"
						Case "X" : val = "Error In Process"
						Case Else : val = ""
					End Select
				End If
			End If
			Return val
		End Get
	End Property


	Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", val) Then
				val = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' In VB, comparing a string with "" using = also treats Nothing as equal,
						' so both a null and an empty status hide the field in Minimal mode.
						If Debtor_LastCardPaymentStatus = "" Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Each status option has its own visibility flag, keyed with the option name as a suffix.
	''' NotSet shows the option in every view mode, with no check against the data.
	''' </summary>
	Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The same rule applies to the Failed option: only an explicit Hide from user code removes it.
	''' </summary>
	Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pending follows the same rule, and the view mode is never consulted.
	''' </summary>
	Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This key ends in _Successful, so user code can hide this option separately from the
	''' field-level flag.
	''' </summary>
	Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The key is ErrorInProcess without spaces, unlike the caption "Error In Process" shown for
	''' code X.
	''' </summary>
	Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The attribute names table tblContact, but the value still comes through the debtor lookup.
	''' MaxLength:=100 bounds the editor for this column.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property [Debtor_ContactName] As String
		Get
			' In design mode the getter returns a literal marker string, so previews show where
			' the name appears.
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			Return Debtor_DebtorLK?.ContactName
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactName_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_ContactName", val) Then
				val = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return val
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ContactName")
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Minimal Then
						' Using = "" hides the name in Minimal mode when it is either Nothing or
						' empty.
						If Debtor_ContactName = "" Then
							Return False
						Else
							Return True
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' For this Boolean, a missing lookup or a null value becomes False, the same as an explicit
	''' False.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property [Debtor_Individual] As Boolean
		Get
			' The design-mode value is False, so previews show the unchecked state.
			If Bootstrapper.IsDesignMode Then Return False
			Return If(Debtor_DebtorLK?.Individual, False)
		End Get
	End Property


	''' <summary>
	''' The label follows the same pattern as the others: the hook's text wins, otherwise the
	''' language table is asked for key Individual with "Individual" as the default.
	''' </summary>
	Public ReadOnly Property Debtor_Individual_Label As String
		Get
			Dim val As String = ""
			If Not UserGetLabelDsc("Debtor_Individual", val) Then
				val = XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If
			Return val
		End Get
	End Property


#End Region

End Class
