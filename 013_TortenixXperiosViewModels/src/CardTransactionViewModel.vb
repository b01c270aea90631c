' Adds read-only views of three linked records to the card transaction view model, along with its
' load, save and sync steps. Each linked field gets a value read through a lookup view model, a
' label, a visibility flag and sometimes a formatted text. Each of these asks a user hook first
' and falls back to built-in text or ViewMode rules only when the hook gives nothing. GetItemAsync
' fetches the row through CardTransactionProxy, replaces ItemModel, runs the after-load hook and
' clears Modified. SaveDataAsync runs the before-update hook, the proxy update and the
' after-update hook in order, clears Modified, then pushes the row or its deletion to sync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Partial Public Class CardTransactionViewModel

	''' <summary>
	''' Each link column has its own lookup view model: the parent card transaction, the invoice
	''' and the payment schedule line.
	''' </summary>
	Private m_ParentCardTransaction_CardTransactionLK As LKCardTransactionViewModel
	Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
	Private m_PaymentScheduleLine_PaymentScheduleLineLK As LKPaymentScheduleLineViewModel

#Region "Automatically Generated Properties"

	''' <summary>
	''' The column metadata comes from tblCardTransaction because the parent is itself a card
	''' transaction; it matches this row's own TransDate column.
	''' </summary>
	<VSEditor("tblCardTransaction", "TransDate")>
	Public ReadOnly Property ParentCardTransaction_TransDate As Date
		Get
			' Design mode returns a fixed sample instead of reading the lookup, so a designer
			' surface shows a filled field with no parent row loaded. Every getter below follows
			' this pattern with a sample that fits its type: bracketed text for strings, 1 for
			' numbers, a code letter for statuses and a fixed sample date for dates.
			If IsDesignMode Then Return "01-Jan-2000"
			' Outside design mode the value comes from the parent's lookup view model, not from
			' this row's ItemModel. The property has no setter, so nothing here can mark the row
			' Modified, call PropertyModified or raise a change for the parent's fields.
			Return ParentCardTransaction_CardTransactionLK?.TransDate
		End Get
	End Property
	''' <summary>
	''' This is the display text for the parent's date. The hook is asked under the prefixed name.
	''' As UserGetFormattedValue stands in this class, it returns False for every name, so the
	''' dd-MMM-yy fallback is what appears.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_TransDate_Formatted As String
		Get
			' FormattedValue starts empty and is passed ByRef. A hook that returns True hands back
			' its own text through this variable, and the built-in format is then skipped
			' entirely, even if the hook left the text empty.
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(ParentCardTransaction_TransDate), FormattedValue) = False Then
				' Dates are formatted with the UI culture, so month names follow the UI
				' language. For example, 5 March 2024 shows as "05-Mar-24" in English.
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ParentCardTransaction_TransDate)
			End If
			Return FormattedValue
		End Get
	End Property
	''' <summary>
	''' The label is found in two stages. UserGetLabelDsc may fill L and return True; only a False
	''' result falls through to the language table, whose second argument is the English text used
	''' when no translation exists.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_TransDate_Label As String
		Get
			' L is passed ByRef. Whatever the hook writes is returned as the label whenever the
			' hook reports True, including an empty string.
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_TransDate), L) = False Then
				' The override is looked up under the prefixed name, but the fallback uses
				' this class's own TransDate key, so the parent's label shares that
				' translation.
				L = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
			End If
			Return L
		End Get
	End Property
	''' <summary>
	''' Visibility is checked under the prefixed name, so user code can hide the parent's
	''' TransDate without hiding this row's own TransDate.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_TransDate_Visible As Boolean
		Get
			' User code decides first, and Hide or Show is final. The view mode applies only
			' when nothing is specified; in AutoShowHide an empty value hides the field. Any
			' other enum value hides it.
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' CDate("00:00") is midnight on 1 January 0001, the default Date, so
						' an unset date counts as empty.
						If ParentCardTransaction_TransDate = CDate("00:00") Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute uses the same table and column pair as this row's own TransValue property. The
	''' two properties differ only in where the value is read from and in having no setter here.
	''' </summary>
	<VSEditor("tblCardTransaction", "TransValue")>
	Public ReadOnly Property ParentCardTransaction_TransValue As Decimal
		Get
			' The design sample 1 goes through the currency fallback and shows as one unit of the
			' current culture's currency, for example "£1.00" under en-GB.
			If IsDesignMode Then Return 1
			' The parent's amount is read through the lookup, not through ItemModel, so edits to
			' this row's TransValue never change it.
			Return ParentCardTransaction_CardTransactionLK?.TransValue
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_TransValue_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(ParentCardTransaction_TransValue), FormattedValue) = False Then
				' String.Format without a provider uses the current culture, not the UI
				' culture used for dates. For example, 1234.5 shows as "£1,234.50" under en-GB
				' and "$1,234.50" under en-US.
				FormattedValue = String.Format("{0:c}", ParentCardTransaction_TransValue)
			End If
			Return FormattedValue
		End Get
	End Property
	''' <summary>
	''' A user override is looked up under ParentCardTransaction_TransValue. The fallback key is
	''' this class's own TransValue, so both amount captions show the same translated text unless
	''' user code separates them.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_TransValue_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_TransValue), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_TransValue_Visible As Boolean
		Get
			' Hide and Show returned by user code win over the view mode, so user code can show
			' the parent's amount even when it is 0 in AutoShowHide.
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' A zero value counts as empty and is hidden in AutoShowHide.
						If ParentCardTransaction_TransValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the parent's own invoice link. Like this row's InvoiceTransID, it is a Nullable(Of
	''' Guid), and only the key is exposed here, not the invoice's details.
	''' </summary>
	<VSEditor("tblCardTransaction", "InvoiceTransID")>
	Public ReadOnly Property ParentCardTransaction_InvoiceTransID As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The null-conditional read of a nullable Guid gives an empty Nullable when the
			' lookup is absent, so HasValue is False and the field hides in AutoShowHide.
			Return ParentCardTransaction_CardTransactionLK?.InvoiceTransID
		End Get
	End Property
	''' <summary>
	''' The caption falls back to the InvoiceTransID key, the same one this row's own invoice link
	''' uses.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_InvoiceTransID_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_InvoiceTransID), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID), "Invoice Trans ID")
			End If
			Return L
		End Get
	End Property
	''' <summary>
	''' Link fields are Nullable(Of Guid), so emptiness is tested with HasValue instead of comparing
	''' with an empty string as the text fields do.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_InvoiceTransID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_InvoiceTransID))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (ParentCardTransaction_InvoiceTransID.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the parent's payment schedule line link, kept as a nullable Guid key in the same
	''' column metadata as this row's PaymentScheduleLine.
	''' </summary>
	<VSEditor("tblCardTransaction", "PaymentScheduleLine")>
	Public ReadOnly Property ParentCardTransaction_PaymentScheduleLine As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return ParentCardTransaction_CardTransactionLK?.PaymentScheduleLine
		End Get
	End Property
	''' <summary>
	''' The caption falls back to the PaymentScheduleLine key, so both schedule line captions
	''' translate together.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_PaymentScheduleLine_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_PaymentScheduleLine), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine), "Payment Schedule Line")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_PaymentScheduleLine_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_PaymentScheduleLine))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' An unset link on the parent hides this field only in AutoShowHide. Every
						' other view mode shows it when user code leaves it unspecified.
						If Not (ParentCardTransaction_PaymentScheduleLine.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute carries MaxLength 100, matching this row's own CardTransRef. The getter only
	''' reads, so that limit is never applied to this value here.
	''' </summary>
	<VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
	Public ReadOnly Property ParentCardTransaction_CardTransRef As String
		Get
			If IsDesignMode Then Return "(CardTransRef Value)"
			' For string fields, the null-conditional read gives Nothing when the lookup is
			' absent, and the visibility check treats Nothing as empty.
			Return ParentCardTransaction_CardTransactionLK?.CardTransRef
		End Get
	End Property
	''' <summary>
	''' The override key is ParentCardTransaction_CardTransRef, and the fallback translation key is
	''' CardTransRef.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_CardTransRef_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_CardTransRef), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CardTransRef), "Card Trans Ref")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_CardTransRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CardTransRef))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' In Visual Basic, Nothing = "" is True, so this hides both a missing
						' reference and an empty one.
						If ParentCardTransaction_CardTransRef = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the parent transaction's authorisation code, with a 50-character limit in the
	''' attribute, the same as this row's AuthorisationCode.
	''' </summary>
	<VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
	Public ReadOnly Property ParentCardTransaction_AuthorisationCode As String
		Get
			If IsDesignMode Then Return "(AuthorisationCode Value)"
			Return ParentCardTransaction_CardTransactionLK?.AuthorisationCode
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_AuthorisationCode_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_AuthorisationCode), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(AuthorisationCode), "Authorisation Code")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_AuthorisationCode_Visible As Boolean
		Get
			' User code receives the key "ParentCardTransaction_AuthorisationCode". A rule written
			' for "AuthorisationCode" alone therefore affects this row's field but not the
			' parent's.
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_AuthorisationCode))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_AuthorisationCode = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the parent's security key, exposed read-only. This row's own key is edited through
	''' the SecurityKey property, which writes through ItemModel and marks the row Modified.
	''' </summary>
	<VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
	Public ReadOnly Property ParentCardTransaction_SecurityKey As String
		Get
			If IsDesignMode Then Return "(SecurityKey Value)"
			Return ParentCardTransaction_CardTransactionLK?.SecurityKey
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_SecurityKey_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_SecurityKey), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(SecurityKey), "Security Key")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_SecurityKey_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_SecurityKey))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_SecurityKey = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The parent's customer reference carries MaxLength 50, like this row's CustomerRef.
	''' </summary>
	<VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
	Public ReadOnly Property ParentCardTransaction_CustomerRef As String
		Get
			If IsDesignMode Then Return "(CustomerRef Value)"
			Return ParentCardTransaction_CardTransactionLK?.CustomerRef
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_CustomerRef_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_CustomerRef), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CustomerRef), "Customer Ref")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_CustomerRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CustomerRef))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_CustomerRef = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute gives MaxLength 4. The text is shown as stored and is neither padded nor
	''' checked for digits.
	''' </summary>
	<VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
	Public ReadOnly Property ParentCardTransaction_Last4Digits As String
		Get
			If IsDesignMode Then Return "(Last4Digits Value)"
			Return ParentCardTransaction_CardTransactionLK?.Last4Digits
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_Last4Digits_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_Last4Digits), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Last4Digits), "Last 4 Digits")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_Last4Digits_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Last4Digits))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_Last4Digits = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The parent's card type, 50 characters at most according to the attribute.
	''' </summary>
	<VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
	Public ReadOnly Property ParentCardTransaction_CardType As String
		Get
			If IsDesignMode Then Return "(CardType Value)"
			Return ParentCardTransaction_CardTransactionLK?.CardType
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_CardType_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_CardType), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CardType), "Card Type")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_CardType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CardType))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_CardType = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Expires is kept as a string of at most 5 characters and is never parsed into a Date. The
	''' AutoShowHide test below is therefore an empty-text test, not a default-date test.
	''' </summary>
	<VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
	Public ReadOnly Property ParentCardTransaction_Expires As String
		Get
			If IsDesignMode Then Return "(Expires Value)"
			Return ParentCardTransaction_CardTransactionLK?.Expires
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_Expires_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_Expires), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Expires), "Expires")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_Expires_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Expires))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_Expires = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is the parent's one-letter status code. Its display text comes from
	''' ParentCardTransaction_Status_Formatted, and its per-option visibility comes from the three
	''' option properties that follow.
	''' </summary>
	<VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
	Public ReadOnly Property ParentCardTransaction_Status As String
		Get
			' The design-time sample "C" formats as "Creating".
			If IsDesignMode Then Return "C"
			Return ParentCardTransaction_CardTransactionLK?.Status
		End Get
	End Property
	''' <summary>
	''' The code maps to fixed English text: "C" gives "Creating", "F" gives "Failed" and "S" gives
	''' "Success". These texts skip the language table, unlike StatusDsc in the user-code region.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_Status_Formatted As String
		Get
			Dim FormattedValue As String = ""
			' The override is checked under ParentCardTransaction_Status, not Status, so a format
			' that user code supplies for this row's Status does not carry over to the parent's.
			If UserGetFormattedValue(NameOf(ParentCardTransaction_Status), FormattedValue) = False Then
				' Nothing gives an empty string, the same result as an unlisted code.
				If ParentCardTransaction_Status Is Nothing Then
					FormattedValue = ""
				Else
					' Codes are single letters (MaxLength 1). Any unlisted code shows as an
					' empty string, not as the raw letter.
					Select Case ParentCardTransaction_Status
						Case "C"
							FormattedValue = ("Creating")
						Case "F"
							FormattedValue = ("Failed")
						Case "S"
							FormattedValue = ("Success")
						Case Else
							FormattedValue = ""
					End Select
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	''' <summary>
	''' The fallback uses this class's Status key, so the status captions of this row, the parent,
	''' the invoice and the schedule line all share one translation.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_Status_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_Status), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Status))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' Only a missing or empty code hides the field. A code outside C, F and S,
						' such as "X", keeps it visible while its formatted text is empty.
						If ParentCardTransaction_Status = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Each status option has its own visibility key: the property name plus "_Creating".
	''' Unspecified means shown, so only user code can hide an option.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_Status_Creating_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Status) & "_Creating")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key is "ParentCardTransaction_Status_Failed". It controls only the Failed option, not
	''' the status field itself.
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_Status_Failed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Status) & "_Failed")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key is "ParentCardTransaction_Status_Success". Its option text is "Success", which
	''' differs from the schedule line's "Successful".
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_Status_Success_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Status) & "_Success")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The parent's status detail, limited to 250 characters in the attribute. An empty detail
	''' hides in AutoShowHide even when the status itself shows.
	''' </summary>
	<VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
	Public ReadOnly Property ParentCardTransaction_StatusDetail As String
		Get
			If IsDesignMode Then Return "(StatusDetail Value)"
			Return ParentCardTransaction_CardTransactionLK?.StatusDetail
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_StatusDetail_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_StatusDetail), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(StatusDetail), "Status Detail")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_StatusDetail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_StatusDetail))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If ParentCardTransaction_StatusDetail = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the parent's own parent link, one level further up. Only the key is exposed; no
	''' property in this file reads the fields of that further record.
	''' </summary>
	<VSEditor("tblCardTransaction", "ParentCardTransaction")>
	Public ReadOnly Property ParentCardTransaction_ParentCardTransaction As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return ParentCardTransaction_CardTransactionLK?.ParentCardTransaction
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_ParentCardTransaction_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_ParentCardTransaction), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(ParentCardTransaction), "Parent Card Transaction")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_ParentCardTransaction_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_ParentCardTransaction))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (ParentCardTransaction_ParentCardTransaction.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The parent's refunded amount. It is a plain Decimal, so its visibility rule tests for 0
	''' rather than for an empty value.
	''' </summary>
	<VSEditor("tblCardTransaction", "RefundedValue")>
	Public ReadOnly Property ParentCardTransaction_RefundedValue As Decimal
		Get
			If IsDesignMode Then Return 1
			Return ParentCardTransaction_CardTransactionLK?.RefundedValue
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_RefundedValue_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(ParentCardTransaction_RefundedValue), FormattedValue) = False Then
				' The currency fallback follows the current culture's negative pattern for
				' negative amounts, for example -5 shows as "-£5.00" under en-GB.
				FormattedValue = String.Format("{0:c}", ParentCardTransaction_RefundedValue)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_RefundedValue_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction_RefundedValue), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(RefundedValue), "Refunded Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_RefundedValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_RefundedValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' A refunded value of exactly 0 hides the field in AutoShowHide. Any
						' nonzero amount keeps it shown, whether it is 0.01 or negative.
						If ParentCardTransaction_RefundedValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Metadata for these fields comes from the tblDLInvoice columns, not from the card
	''' transaction table.
	''' </summary>
	<VSEditor("tblDLInvoice", "TransNo")>
	Public ReadOnly Property InvoiceTransID_TransNo As Integer
		Get
			' Design mode returns 1 as the sample invoice number.
			If IsDesignMode Then Return 1
			Return InvoiceTransID_DLInvoiceLK?.TransNo
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransNo_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_TransNo), L) = False Then
				' The label key is the literal "TransNo" because this class has no TransNo
				' member for NameOf to refer to.
				L = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransNo))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' A TransNo of 0 counts as empty in AutoShowHide.
						If InvoiceTransID_TransNo = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	<VSEditor("tblDLInvoice", "TransDate")>
	Public ReadOnly Property InvoiceTransID_TransDate As Date
		Get
			' This is the invoice's date, which is separate from this transaction's own TransDate.
			' Both use the same dd-MMM-yy UI-culture format.
			If IsDesignMode Then Return "01-Jan-2000"
			Return InvoiceTransID_DLInvoiceLK?.TransDate
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(InvoiceTransID_TransDate), FormattedValue) = False Then
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransDate_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_TransDate), L) = False Then
				' The fallback uses this class's TransDate key, so the invoice date, the parent's
				' date and this row's date share one caption translation.
				L = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If InvoiceTransID_TransDate = CDate("00:00") Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Debtor is a plain Guid, not a Nullable, so there is no empty state for a visibility rule to
	''' test.
	''' </summary>
	<VSEditor("tblDLInvoice", "Debtor")>
	Public ReadOnly Property InvoiceTransID_Debtor As System.Guid
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return InvoiceTransID_DLInvoiceLK?.Debtor
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Debtor_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_Debtor), L) = False Then
				L = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Debtor))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' The FindKey branch is empty, so Debtor shows in every view mode unless
					' user code hides it.
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the invoice total. It is shown next to InvoiceTransID_PaidValue, but nothing here
	''' subtracts one from the other.
	''' </summary>
	<VSEditor("tblDLInvoice", "TransValue")>
	Public ReadOnly Property InvoiceTransID_TransValue As Decimal
		Get
			If IsDesignMode Then Return 1
			Return InvoiceTransID_DLInvoiceLK?.TransValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(InvoiceTransID_TransValue), FormattedValue) = False Then
				FormattedValue = String.Format("{0:c}", InvoiceTransID_TransValue)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransValue_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_TransValue), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If InvoiceTransID_TransValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the amount recorded as paid on the invoice. It is formatted with the same
	''' current-culture currency pattern as the other amounts.
	''' </summary>
	<VSEditor("tblDLInvoice", "PaidValue")>
	Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
		Get
			If IsDesignMode Then Return 1
			Return InvoiceTransID_DLInvoiceLK?.PaidValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(InvoiceTransID_PaidValue), FormattedValue) = False Then
				FormattedValue = String.Format("{0:c}", InvoiceTransID_PaidValue)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_PaidValue), L) = False Then
				L = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_PaidValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' A PaidValue of 0 hides this field in AutoShowHide, while the invoice's
						' TransValue can still show if it is nonzero.
						If InvoiceTransID_PaidValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
	Public ReadOnly Property InvoiceTransID_Status As String
		Get
			' The design-time sample "D" formats as "Disputed".
			If IsDesignMode Then Return "D"
			Return InvoiceTransID_DLInvoiceLK?.Status
		End Get
	End Property
	''' <summary>
	''' Four invoice codes have text here, and each is fixed English text that does not pass through
	''' the language table.
	''' </summary>
	Public ReadOnly Property InvoiceTransID_Status_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(InvoiceTransID_Status), FormattedValue) = False Then
				If InvoiceTransID_Status Is Nothing Then
					FormattedValue = ""
				Else
					' Invoice status codes are D, N, P and R. Any other code gives an empty
					' string.
					Select Case InvoiceTransID_Status
						Case "D"
							FormattedValue = ("Disputed")
						Case "N"
							FormattedValue = ("Normal")
						Case "P"
							FormattedValue = ("Pending")
						Case "R"
							FormattedValue = ("Review")
						Case Else
							FormattedValue = ""
					End Select
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Status_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_Status), L) = False Then
				' The fallback is the shared Status key, the same as this row's status caption.
				L = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' Only Nothing or an empty code hides the field. A code outside D, N, P
						' and R stays visible with empty formatted text.
						If InvoiceTransID_Status = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Each invoice status option has its own key, built as "InvoiceTransID_Status" plus an
	''' underscore and the option name. An unspecified option is shown.
	''' </summary>
	Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status) & "_Disputed")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status) & "_Normal")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status) & "_Pending")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status) & "_Review")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The invoice's order number, 50 characters at most according to the attribute.
	''' </summary>
	<VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
	Public ReadOnly Property InvoiceTransID_OrderNo As String
		Get
			If IsDesignMode Then Return "(OrderNo Value)"
			Return InvoiceTransID_DLInvoiceLK?.OrderNo
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_OrderNo), L) = False Then
				L = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_OrderNo))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If InvoiceTransID_OrderNo = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The invoice heading, up to 255 characters according to the attribute. An empty heading hides
	''' in AutoShowHide.
	''' </summary>
	<VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
	Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
		Get
			If IsDesignMode Then Return "(InvoiceHeading Value)"
			Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceHeading), L) = False Then
				L = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceHeading))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If InvoiceTransID_InvoiceHeading = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' AcademicYear is a plain Guid and shows in every view mode unless user code hides it.
	''' AcademicYearTerm below is nullable and hides when it is unset in AutoShowHide.
	''' </summary>
	<VSEditor("tblDLInvoice", "AcademicYear")>
	Public ReadOnly Property InvoiceTransID_AcademicYear As System.Guid
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return InvoiceTransID_DLInvoiceLK?.AcademicYear
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYear), L) = False Then
				L = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYear))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The term is optional on the invoice, so it is a nullable Guid and its visibility rule uses
	''' HasValue.
	''' </summary>
	<VSEditor("tblDLInvoice", "AcademicYearTerm")>
	Public ReadOnly Property InvoiceTransID_AcademicYearTerm As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYearTerm), L) = False Then
				L = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYearTerm))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' An unset term hides in AutoShowHide while the academic year itself stays
						' visible.
						If Not (InvoiceTransID_AcademicYearTerm.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The invoice type is a Byte code from 0 to 255. Only the codes listed in the formatted
	''' property have text.
	''' </summary>
	<VSEditor("tblDLInvoice", "InvoiceType")>
	Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
		Get
			If IsDesignMode Then Return 1
			Return InvoiceTransID_DLInvoiceLK?.InvoiceType
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(InvoiceTransID_InvoiceType), FormattedValue) = False Then
				' Codes 1, 2, 11, 12, 13, 15 and 16 have names. Code 14 and every other Byte
				' value give an empty string. The order of the Case lines does not matter,
				' because each value is distinct.
				Select Case InvoiceTransID_InvoiceType
					Case 1
						FormattedValue = ("Yearly Invoice")
					Case 11
						FormattedValue = ("Audition")
					Case 12
						FormattedValue = ("Event")
					Case 13
						FormattedValue = ("Study")
					Case 15
						FormattedValue = ("Exams Sessions")
					Case 16
						FormattedValue = ("Resource Purchase")
					Case 2
						FormattedValue = ("Termly Invoice")
					Case Else
						FormattedValue = ""
				End Select
			End If
			' For example, a type of 2 returns "Termly Invoice", 11 returns "Audition" and 14
			' returns an empty string.
			Return FormattedValue
		End Get
	End Property
	''' <summary>
	''' The fallback uses the literal key "InvoiceType" because this class has no member of that
	''' name.
	''' </summary>
	Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceType), L) = False Then
				L = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' Nothing is hidden here, so the type shows even when its formatted text
					' is empty.
					If ViewMode = ViewModeEnum.AutoShowHide Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' User code must use these key spellings, such as _ExamSessionInvoice and _TermlyInvoice.
	''' They differ from the display text in the formatted property.
	''' </summary>
	Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_YearlyInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_AuditionInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_EventInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_StudyInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key ends in "_ExamSessionInvoice" while the display text reads "Exams Sessions". A rule
	''' keyed on the display text would never match.
	''' </summary>
	Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_ExamSessionInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_ResourcePurchase")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType) & "_TermlyInvoice")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' On the invoice the payment schedule is nullable, while the schedule line's own
	''' PaymentSchedule further down is a plain Guid. Both labels fall back to the same literal
	''' "PaymentSchedule" key.
	''' </summary>
	<VSEditor("tblDLInvoice", "PaymentSchedule")>
	Public ReadOnly Property InvoiceTransID_PaymentSchedule As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return InvoiceTransID_DLInvoiceLK?.PaymentSchedule
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_PaymentSchedule), L) = False Then
				L = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_PaymentSchedule))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (InvoiceTransID_PaymentSchedule.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' CreatedBy is a plain Guid with no empty test. It shows in every view mode unless user code
	''' hides it.
	''' </summary>
	<VSEditor("tblDLInvoice", "CreatedBy")>
	Public ReadOnly Property InvoiceTransID_CreatedBy As System.Guid
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return InvoiceTransID_DLInvoiceLK?.CreatedBy
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_CreatedBy), L) = False Then
				L = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_CreatedBy))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Tags can hold up to 4000 characters according to the attribute. An empty string or Nothing
	''' hides them in AutoShowHide.
	''' </summary>
	<VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
	Public ReadOnly Property InvoiceTransID_Tags As String
		Get
			If IsDesignMode Then Return "(Tags Value)"
			Return InvoiceTransID_DLInvoiceLK?.Tags
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Tags_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID_Tags), L) = False Then
				L = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Tags))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If InvoiceTransID_Tags = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the schedule that owns the linked line. It is read through the schedule line lookup
	''' with tblPaymentScheduleLine metadata.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "PaymentSchedule")>
	Public ReadOnly Property PaymentScheduleLine_PaymentSchedule As System.Guid
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return PaymentScheduleLine_PaymentScheduleLineLK?.PaymentSchedule
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_PaymentSchedule_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_PaymentSchedule), L) = False Then
				L = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_PaymentSchedule_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_PaymentSchedule))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the due date of the linked schedule line. It is a plain Date, so an unset value is
	''' the default Date, not an empty Nullable.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "DueDate")>
	Public ReadOnly Property PaymentScheduleLine_DueDate As Date
		Get
			If IsDesignMode Then Return "01-Jan-2000"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.DueDate
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_DueDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_DueDate), FormattedValue) = False Then
				' An unset due date is not blanked here. It formats as the default Date, and only
				' the visibility rule hides it.
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentScheduleLine_DueDate)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_DueDate_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_DueDate), L) = False Then
				L = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_DueDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_DueDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' Due and schedule dates are not nullable, so the default Date is
						' treated as unset.
						If PaymentScheduleLine_DueDate = CDate("00:00") Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the schedule line's planned date. It has the same plain Date type and the same
	''' default-date visibility test as the due date.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "ScheduleDate")>
	Public ReadOnly Property PaymentScheduleLine_ScheduleDate As Date
		Get
			If IsDesignMode Then Return "01-Jan-2000"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.ScheduleDate
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ScheduleDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_ScheduleDate), FormattedValue) = False Then
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentScheduleLine_ScheduleDate)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ScheduleDate_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_ScheduleDate), L) = False Then
				L = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ScheduleDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_ScheduleDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If PaymentScheduleLine_ScheduleDate = CDate("00:00") Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Unlike the due and schedule dates, the process date is nullable, so an unset value is an
	''' empty Nullable rather than the default Date.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "ProcessDate")>
	Public ReadOnly Property PaymentScheduleLine_ProcessDate As System.Nullable(Of Date)
		Get
			' The design-time string sample is converted to a nullable Date that holds a
			' value.
			If IsDesignMode Then Return "01-Jan-2000"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.ProcessDate
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ProcessDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_ProcessDate), FormattedValue) = False Then
				' Only a set date is formatted. An empty ProcessDate leaves the text empty and
				' never shows the default date.
				If PaymentScheduleLine_ProcessDate.HasValue = True Then
					FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentScheduleLine_ProcessDate)
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ProcessDate_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_ProcessDate), L) = False Then
				L = XperiosLanguage.GetLanguageString("ProcessDate", "Process Date")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ProcessDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_ProcessDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (PaymentScheduleLine_ProcessDate.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the schedule line amount, formatted as currency with the current culture like the
	''' card amounts.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "Amount")>
	Public ReadOnly Property PaymentScheduleLine_Amount As Decimal
		Get
			If IsDesignMode Then Return 1
			Return PaymentScheduleLine_PaymentScheduleLineLK?.Amount
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Amount_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_Amount), FormattedValue) = False Then
				FormattedValue = String.Format("{0:c}", PaymentScheduleLine_Amount)
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Amount_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_Amount), L) = False Then
				L = XperiosLanguage.GetLanguageString("Amount", "Amount")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Amount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Amount))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' An amount of 0 hides the field in AutoShowHide.
						If PaymentScheduleLine_Amount = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is the schedule line's one-letter status, which has its own set of codes apart from the
	''' card transaction's.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "Status", MaxLength:=1)>
	Public ReadOnly Property PaymentScheduleLine_Status As String
		Get
			' The design-time sample "E" formats as "Card Expired".
			If IsDesignMode Then Return "E"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.Status
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_Status), FormattedValue) = False Then
				If PaymentScheduleLine_Status Is Nothing Then
					FormattedValue = ""
				Else
					' Schedule line codes differ from the card transaction's. S here reads
					' "Successful", not "Success", and E, P, Q and X exist only here.
					Select Case PaymentScheduleLine_Status
						Case "E"
							FormattedValue = ("Card Expired")
						Case "F"
							FormattedValue = ("Failed")
						Case "P"
							FormattedValue = ("Pending")
						Case "Q"
							FormattedValue = ("Queried")
						Case "S"
							FormattedValue = ("Successful")
						Case "X"
							FormattedValue = ("Error In Process")
						Case Else
							FormattedValue = ""
					End Select
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_Status), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' Only Nothing or an empty code hides the field. Any of the six listed
						' codes, or an unlisted one, keeps it visible.
						If PaymentScheduleLine_Status = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key is "PaymentScheduleLine_Status_CardExpired", the option name with its space removed,
	''' for code E.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine_Status_CardExpired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_CardExpired")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Failed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_Failed")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_Pending")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Queried_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_Queried")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Status_Successful_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_Successful")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key ends in "_ErrorInProcess", which is the display text "Error In Process" without
	''' spaces, for code X.
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine_Status_ErrorInProcess_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Status) & "_ErrorInProcess")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The schedule line's notes, up to 255 characters according to the attribute.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "Notes", MaxLength:=255)>
	Public ReadOnly Property PaymentScheduleLine_Notes As String
		Get
			If IsDesignMode Then Return "(Notes Value)"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.Notes
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Notes_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_Notes), L) = False Then
				L = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Notes))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If PaymentScheduleLine_Notes = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Attempts is a Byte, so its range is 0 to 255.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "Attempts")>
	Public ReadOnly Property PaymentScheduleLine_Attempts As Byte
		Get
			' Design mode returns 1 as the sample attempt count.
			If IsDesignMode Then Return 1
			Return PaymentScheduleLine_PaymentScheduleLineLK?.Attempts
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Attempts_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_Attempts), L) = False Then
				L = XperiosLanguage.GetLanguageString("Attempts", "Attempts")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_Attempts_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_Attempts))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' The FindKey branch is empty, so Attempts shows even at 0. Zero does not
					' hide it as it does for the amount fields.
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This is when the notification email was sent. It is a nullable Date, so an unsent state is
	''' an empty value that formats as empty text.
	''' </summary>
	<VSEditor("tblPaymentScheduleLine", "NotificationEmailSent")>
	Public ReadOnly Property PaymentScheduleLine_NotificationEmailSent As System.Nullable(Of Date)
		Get
			If IsDesignMode Then Return "01-Jan-2000"
			Return PaymentScheduleLine_PaymentScheduleLineLK?.NotificationEmailSent
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_NotificationEmailSent_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(PaymentScheduleLine_NotificationEmailSent), FormattedValue) = False Then
				' Only a set date is formatted. String.Format receives the boxed Date, so the
				' dd-MMM-yy pattern applies; an unset value leaves the text empty.
				If PaymentScheduleLine_NotificationEmailSent.HasValue = True Then
					FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentScheduleLine_NotificationEmailSent)
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_NotificationEmailSent_Label As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine_NotificationEmailSent), L) = False Then
				L = XperiosLanguage.GetLanguageString("NotificationEmailSent", "Notification Email Sent")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_NotificationEmailSent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine_NotificationEmailSent))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						' An unset value hides the field in AutoShowHide. The formatted text is
						' empty for the same unset value.
						If Not (PaymentScheduleLine_NotificationEmailSent.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region "User Code"

	Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
		Get
			' This reads through ParentCollection with no null check, so it and DLReceiptList
			' need the item to belong to a collection. Without one, NullReferenceException is
			' thrown.
			Return ParentCollection.ContactLedgerViewModelCollection
		End Get
	End Property

	Public ReadOnly Property TransactionDsc As String
		Get
			' Zero counts as a payment; only a negative TransValue reads as a refund. For
			' example, -25.00 gives "Refund" and 0 gives "Payment".
			If TransValue >= 0 Then 
				' The sign test reads TransValue, which checks ItemModel first and the lookup
				' second, so a row built only from a lookup also gets a description.
				Return XperiosLanguage.GetLanguageString("CardTransactionPayment", "Payment")
			Else
				Return XperiosLanguage.GetLanguageString("CardTransactionRefund", "Refund")
			End If
		End Get
	End Property

	Public ReadOnly Property StatusDsc As String
		Get
			' These descriptions come from language strings and differ from Status_Formatted,
			' which shows the fixed text "Creating" for C. Changing one leaves the other as it
			' is. Any other code, Nothing included, reads as Unknown.
			Select Case Status
				Case "C"
				' Keys are CardTransactionStatus followed by the code letter, and U is used for
				' every unlisted code. C shows "Incomplete" by default.
				Return XperiosLanguage.GetLanguageString("CardTransactionStatusC", "Incomplete")
				Case "F"
				Return XperiosLanguage.GetLanguageString("CardTransactionStatusF", "Failed")
				Case "S"
				Return XperiosLanguage.GetLanguageString("CardTransactionStatusS", "Success")
				Case Else
				Return XperiosLanguage.GetLanguageString("CardTransactionStatusU", "Unknown")
			End Select

		End Get
	End Property

	''' <summary>
	''' Returning False for every name makes each *_Formatted property use its built-in format.
	''' To replace one, add a Case for that property name, set FormattedValue and return True.
	''' </summary>
	Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
		' propertyName arrives as the caller's NameOf result, for example
		' "ParentCardTransaction_TransDate" or "TransValue". A Case added here must use those
		' exact prefixed names.
		Select Case propertyName
			Case Else
				Return False
		End Select
	End Function

	Public ReadOnly Property DLReceiptList As List(Of IContactLedgerViewModel)
		Get

			' Only ledger entries whose TransType is 520 are cast to DLReceiptViewModel.
			' AndAlso stops before the DirectCast for every other entry, so putting the cast
			' first would throw InvalidCastException on other entry types. HasValue is tested
			' before the comparison so that a receipt without a card transaction is skipped
			' and never compared as Nothing. A new list is built on every read.
			Return ContactLedgerViewModelCollection.VmList.Where(Function(x) (x.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt AndAlso DirectCast(x, DLReceiptViewModel).CardTransaction.HasValue AndAlso DirectCast(x, DLReceiptViewModel).CardTransaction = CardTransaction)).ToList()

		End Get
	End Property

	''' <summary>
	''' This is the backing field for CurrentDLReceipt. It is view state only and is not part of
	''' ItemModel, so it is neither saved nor copied to sync.
	''' </summary>
	Private m_CurrentDLReceipt As DLReceiptViewModel

	Public Property CurrentDLReceipt As DLReceiptViewModel
			Get
				Return m_CurrentDLReceipt
			End Get
			Set(value As DLReceiptViewModel)
				' The change event is raised only when ChangePropertyValue reports a change.
				' Unlike the data setters, no Modified flag or PropertyModified call follows, so
				' choosing a receipt never marks the row for saving.
				If ChangePropertyValue(m_CurrentDLReceipt, value, "") Then
					RaisePropertyChanged("CurrentDLReceipt")
				End If
			End Set
	End Property

	Public ReadOnly Property ShowReceipts As Boolean
		Get
			' The filtered list is rebuilt on each read, so the cost grows with the number of
			' ledger entries.
			Return DLReceiptList.Count > 0
		End Get
	End Property

	Public ReadOnly Property TransDate_ColLabel As String
		Get
			' getLanguageString is the same method as GetLanguageString, because Visual Basic
			' names are case-insensitive. These column fallbacks have no spaces, except
			' TransValue, which falls back to "Value".
			Return XperiosLanguage.getLanguageString("TransDate", "TransDate")
		End Get
	End Property

	''' <summary>
	''' TransNo and TransType are not members of this class, so their keys are literal strings and
	''' not NameOf results.
	''' </summary>
	Public ReadOnly Property TransNo_ColLabel As String
		Get
			Return XperiosLanguage.getLanguageString("TransNo", "TransNo")
		End Get
	End Property

	Public ReadOnly Property TransType_ColLabel As String
		Get
			Return XperiosLanguage.getLanguageString("TransType", "TransType")
		End Get
	End Property

	''' <summary>
	''' The fallback is the short caption "Value", unlike TransValue_Label, whose fallback is "Trans
	''' Value".
	''' </summary>
	Public ReadOnly Property TransValue_ColLabel As String
		Get
			Return XperiosLanguage.getLanguageString("TransValue", "Value")
		End Get
	End Property

#End Region

	Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
		' The item is loaded only when there is no ItemModel, and the dependants mask is 0. An
		' item that is already loaded is not refreshed; it gets a new reply without a server
		' call.
		If ItemModel Is Nothing Then
			' Whatever GetItemAsync returns, including a not-found failure, is handed back
			' unchanged.
			Return Await GetItemAsync(0)
		End If
		Return New ServerReplyContext()
	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' CardTransaction is the key. When no ItemModel is loaded, its getter reads the
		' lookup's ID value, so an item built from a lookup row can load itself.
		Return Await GetItemAsync(CardTransaction, IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The mask is stored before the update check, so it stays set even when the early
		' return below skips the reload.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, the call ends here with a new reply. No lookups, hooks
		' or proxy call run.
		If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
		' Only a standalone item loads its own lookups. An item held in a collection skips
		' this step.
		If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
		' BeforeGetItem runs only after the update check lets the load proceed, and before the
		' proxy call, so it always sees the ItemModel held before the fetch.
		BeforeGetItem()
		' A new proxy is created for each load and given UseMaster. The awaited reply carries the
		' Success flag, the Model and the error details that the steps below read.
		Dim Reply As ServerModelReplyContext(Of CardTransactionModel) = Await New CardTransactionProxy(UseMaster, False).GetCardTransactionModelAsync(ID)
		If Reply.Success Then
			' A successful call with no model means the ID matched no row. It is turned into a
			' failure whose message carries the ID, and the ItemModel already held is left in
			' place.
			If Reply.Model Is Nothing Then
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New ErrorContext(String.Format("CardTransaction with ID {0} not found", ID), "", "")
				' ToServerReplyContext turns the typed reply into the plain reply type that every
				' path of this function returns.
				Return Reply.ToServerReplyContext()
			End If
			' ItemModel is replaced before the linked tables and the after-load hook run, so
			' both of them work on the row just fetched.
			ItemModel = Reply.Model
			' In this class LoadLinkedTablesAsync returns at once, so AfterGetItemAsync follows
			' immediately and sees the new ItemModel.
			Await LoadLinkedTablesAsync()
			Await AfterGetItemAsync()
			' Modified is cleared last because every property setter sets it to True. Any
			' value assigned by the after-load hook would otherwise leave a freshly loaded
			' item marked as changed.
			Modified = False
		End If
		' A failed proxy reply is returned as it came. ItemModel, Modified and the steps after the
		' fetch are all left untouched.
		Return Reply.ToServerReplyContext()
	End Function

	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Nothing is loaded here; the function returns a new reply at once.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Nothing is loaded here; the function returns a new reply at once.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' Each step runs only if the previous one succeeded. The first failing reply is
		' returned unchanged.
		Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
		If Reply.Success Then
			Dim Proxy As New CardTransactionProxy(UseMaster, False)
			' The whole ItemModel goes to the server. Its add, modify or delete markers are what
			' UpdateLKDataAsync checks afterwards.
			Reply = Await Proxy.UpdateCardTransactionModelAsync(ItemModel)
			If Reply.Success Then
				Reply = Await AfterUpdateUserCodeAsync()
				If Reply.Success Then
					' Modified is cleared only after both the save and the after-update hook
					' succeed, so a failure leaves the item marked for another save.
					Modified = False
					' The sync update reuses the proxy from the save and runs after Modified
					' is cleared. Its outcome is not part of the reply this function returns.
					Await UpdateLKDataAsync(Proxy)
				End If
			End If
		End If
		' The reply returned belongs to the last step that ran. A full success therefore reports
		' the after-update hook's reply, not the proxy's.
		Return Reply
	End Function

	Public Async Function UpdateLKDataAsync(CardTransactionProxy As CardTransactionProxy) As Task
		' Only a row that was added, modified or deleted is pushed to sync. An unchanged row
		' sends nothing.
		If ItemModel.WasAddedOrModified() Then
			' The sync copy lists every column by hand. A column added to the model reaches
			' sync only if it is also added here.
			Dim LKModel As New CardTransactionModel With {
				.CardTransaction = CardTransaction,
				.TransDate = TransDate,
				.TransValue = TransValue,
				.InvoiceTransID = InvoiceTransID,
				.PaymentScheduleLine = PaymentScheduleLine,
				.CardTransRef = CardTransRef,
				.AuthorisationCode = AuthorisationCode,
				.SecurityKey = SecurityKey,
				.CustomerRef = CustomerRef,
				.Last4Digits = Last4Digits,
				.CardType = CardType,
				.Expires = Expires,
				.Status = Status,
				.StatusDetail = StatusDetail,
				.ParentCardTransaction = ParentCardTransaction,
				.RefundedValue = RefundedValue
			}
			' The first argument is True on both sync calls. The copied row is the only data sent
			' for an add or a change.
			Await CardTransactionProxy.UpdateCardTransactionToSyncAsync(True, LKModel)
		ElseIf ItemModel.WasDeleted() Then
			' This branch is reached only when WasAddedOrModified is False. Only the key is sent,
			' read through CardTransaction, which takes it from ItemModel.
			Await CardTransactionProxy.DeleteCardTransactionToSyncAsync(True, CardTransaction)
		End If
	End Function

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' There are no lookups to fetch. The flag is set so that callers treat lookups as
		' loaded.
		LookupsLoaded = True
		' This completes synchronously. Task.FromResult wraps the True that has already been
		' stored in LookupsLoaded.
		Return Await Task.FromResult(True)
	End Function

End Class
