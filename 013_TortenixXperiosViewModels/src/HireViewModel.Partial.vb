' Exposes fields of the debtor linked to a hire as read-only properties for binding. Every field
' follows one pattern: a value property reads Debtor_DebtorLK, or returns a fixed sample in design
' mode. Its _Formatted, _Label and _Visible companions first call a user hook, keyed by the value
' property's name. They fall back to built-in text or rules only when that hook returns False. No
' getter caches anything, so each read reflects whatever Debtor_DebtorLK returns at that moment.
' Visibility defaults depend on ViewMode, and empty values are hidden only in Browse mode.
Imports Tortenix.Xperios.ClientCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Logging


Partial Public Class HireViewModel
	Inherits PupilActivityViewModel

#Region "DebtorLK"

	''' <summary>
	''' The value property is the single source that the _Formatted and _Visible companions read.
	''' The VSEditor attribute pairs it with a table name and a column name.
	''' </summary>
	<VSEditor("tblDebtor", "OutstandingBalance")>
	Public ReadOnly Property Debtor_OutstandingBalance As Decimal
		Get
			' Design mode returns before Debtor_DebtorLK is touched, so a designer surface shows a
			' sample amount without a loaded record.
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' Debtor_DebtorLK is read once into a local. The null test and the member read
				' then see the same object, and the lookup is not evaluated twice.
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					' Returning Nothing from a Decimal property yields 0D. A missing debtor and a
					' genuine zero balance therefore both come out as 0.
					Return Nothing
				Else
					Return mDebtor.OutstandingBalance
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
		Get
			Dim mSt As String = ""
			' The user hook gets the first say. When it returns True, whatever text it left in mSt
			' is returned unchanged, and only a False result reaches the built-in currency format.
			If UserGetFormattedValue("Debtor_OutstandingBalance", mSt) = False Then
				' The c format uses the current culture, for example 1234.5 under en-GB gives
				' £1,234.50. With no debtor the value is 0, so the culture's zero amount appears
				' rather than an empty string.
				mSt = $"{Debtor_OutstandingBalance:c}"
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Label As String
		Get
			Dim mSt As String = ""
			' The label hook works like the format hook. On False, XperiosLanguage is asked for
			' the text under a language key, with the English wording passed alongside it.
			If UserGetLabelDsc("Debtor_OutstandingBalance", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
		Get
			' The order matters: an explicit Hide or Show from user code always wins. Any other
			' result defers to the view-mode default below.
			Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' In Browse mode the Decimal is compared with Nothing, which means 0. A
						' balance of 0, or no debtor at all, hides the field, while 12.50 shows
						' it.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_OutstandingBalance = Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Same shape as OutstandingBalance: a design-mode sample of 1, and 0 when no debtor is linked.
	''' </summary>
	<VSEditor("tblDebtor", "ScheduledPayments")>
	Public ReadOnly Property Debtor_ScheduledPayments As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.ScheduledPayments
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
		Get
			Dim mSt As String = ""
			' A True result from the hook keeps its own text. Otherwise the amount is shown in the
			' culture's currency format, including a 0 amount when no debtor is linked.
			If UserGetFormattedValue("Debtor_ScheduledPayments", mSt) = False Then
				mSt = $"{Debtor_ScheduledPayments:c}"
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_ScheduledPayments", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' As with the balance, zero scheduled payments and a missing debtor look
						' alike here, and both hide the field in Browse mode.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_ScheduledPayments = Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Unlike the Decimal fields, this is a Nullable DateTime. A missing debtor gives no value
	''' instead of a default, which lets the visibility check use HasValue.
	''' </summary>
	<VSEditor("tblDebtor", "LastInvoiceDate")>
	Public ReadOnly Property Debtor_LastInvoiceDate As DateTime?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.LastInvoiceDate
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
		Get
			Dim mSt As String = ""
			If UserGetFormattedValue("Debtor_LastInvoiceDate", mSt) = False Then
				' Without a date, mSt stays "", so the formatted text is empty rather than a
				' formatted default date.
				If Debtor_LastInvoiceDate.HasValue Then
					' Design mode formats with CurrentCulture, while at run time the thread's
					' CurrentUICulture is used, so the month abbreviation follows the UI language.
					' The pattern gives a two-digit day, the abbreviated month name and a
					' two-digit year, separated by hyphens.
					mSt = String.Format(
				If(Bootstrapper.IsDesignMode = True, System.Globalization.CultureInfo.CurrentCulture,
					Threading.Thread.CurrentThread.CurrentUICulture), "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
				End If
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_LastInvoiceDate", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' Hidden in Browse mode both when no debtor is linked and when the debtor
						' has no invoice date recorded.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_LastInvoiceDate.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Mirrors LastInvoiceDate, including the nullable result when no debtor is linked.
	''' </summary>
	<VSEditor("tblDebtor", "LastPaymentDate")>
	Public ReadOnly Property Debtor_LastPaymentDate As DateTime?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.LastPaymentDate
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
		Get
			Dim mSt As String = ""
			If UserGetFormattedValue("Debtor_LastPaymentDate", mSt) = False Then
				' The HasValue guard keeps the text empty for a missing date. The culture choice
				' matches the invoice date, so the two dates render alike.
				If Debtor_LastPaymentDate.HasValue Then
					mSt = String.Format(
				If(Bootstrapper.IsDesignMode = True, System.Globalization.CultureInfo.CurrentCulture,
					Threading.Thread.CurrentThread.CurrentUICulture), "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
				End If
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_LastPaymentDate", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' Browse mode hides the field when no payment date exists, whatever the
						' reason.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_LastPaymentDate.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Holds a single-character status code, as MaxLength 1 on the attribute states. The
	''' design-mode sample "E" maps to Card Expired in the formatted text.
	''' </summary>
	<VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
	Public ReadOnly Property Debtor_LastCardPaymentStatus As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "E"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.LastCardPaymentStatus
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
		Get
			Dim mSt As String = ""
			If UserGetFormattedValue("Debtor_LastCardPaymentStatus", mSt) = False Then
				' Maps each code to display text, for example "P" gives Pending and "S" gives
				' Successful. These texts are fixed strings and are not looked up through
				' XperiosLanguage.
				Select Case Debtor_LastCardPaymentStatus
					' In Visual Basic, string comparison treats Nothing and "" as equal, so both
					' land in this case. Codes with no entry fall to Case Else and also give "".
					Case Nothing
						mSt = ""
					Case "E"
						mSt = "Card Expired"
					Case "F"
						mSt = "Failed"
					Case "P"
						mSt = "Pending"
					Case "S"
						mSt = "Successful"
					Case "X"
						mSt = "Error In Process"
					Case Else
						mSt = ""
				End Select
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_LastCardPaymentStatus", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' The comparison with "" is true for Nothing as well, so a missing debtor
						' and a blank status both hide the field in Browse mode.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_LastCardPaymentStatus = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
		Get
			' Each status has its own visibility key, built from the property name plus the status
			' name. Without a Hide or Show from user code, it is visible in every view mode and
			' whatever the current status value is.
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					'Default is same as view/browse mode
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
		Get
			' Same rule as CardExpired; only the hook key passed to UserCodeCheckVisibility
			' differs.
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					'Default is same as view/browse mode
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					'Default is same as view/browse mode
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					'Default is same as view/browse mode
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
		Get
			' Like the other per-status flags, this one does not read
			' Debtor_LastCardPaymentStatus. Only the user hook can hide it.
			Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					'Default is same as view/browse mode
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' The attribute names the contact table, but the value still comes from the same
	''' Debtor_DebtorLK object as the debtor fields above.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property Debtor_ContactName As String
		Get
			If Bootstrapper.IsDesignMode Then
				' The bracketed placeholder is non-empty, so in design mode the field also passes
				' the Browse-mode emptiness test and stays visible.
				Return "(ContactName Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.ContactName
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactName_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_ContactName", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ContactName") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' Visual Basic's = treats Nothing as "", so a missing debtor and a blank
						' name both hide the field in Browse mode.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_ContactName = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' In design mode this returns False, which shows how a non-individual contact looks.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property Debtor_Individual As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					' Returning Nothing from a Boolean property gives False, so a missing debtor
					' reads the same as a contact that is not an individual.
					Return Nothing
				Else
					Return mDebtor.Individual
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Individual_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_Individual", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_Individual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Individual") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' The only branch is Case Else, so the field is visible in every view mode.
					' False is not treated as empty, or every non-individual would be hidden in
					' Browse mode.
					Select Case ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property Debtor_ContactCategory As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					' Returning Nothing from an Integer property gives 0, so a missing debtor
					' reads as category 0.
					Return Nothing
				Else
					Return mDebtor.ContactCategory
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactCategory_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_ContactCategory", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ContactCategory") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' Comparing an Integer with Nothing means comparing with 0. Category 0 is
						' therefore hidden in Browse mode exactly as a missing debtor is, while
						' category 3 shows.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_ContactCategory = Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Shorter limit than the other text fields (MaxLength 10). The design-mode placeholder is
	''' exactly ten characters long.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property Debtor_Title As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Title Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.Title
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Title_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_Title", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("Title", "Title")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Title") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						' A Nothing or blank title hides the field in Browse mode. Every other
						' view mode shows it whatever its content.
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_Title = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property Debtor_FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			Else
				' Same single-read pattern as the other value properties, so the null check and
				' the member read use one debtor object.
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.FirstName
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_FirstName_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_FirstName", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_FirstName") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' Edit-style modes keep blank name fields visible, so they can still be seen;
					' only Browse mode collapses them.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_FirstName = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property Debtor_LastName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.LastName
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_LastName_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_LastName", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LastName") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_LastName = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Address lines, town, county and post code all repeat the contact-name pattern. Each uses its
	''' own MaxLength and language key.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Debtor_AddressLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine1 Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.AddressLine1
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_AddressLine1_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_AddressLine1", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_AddressLine1") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' Browse mode drops a blank first address line the same way as a blank name.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_AddressLine1 = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property Debtor_AddressLine2 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine2 Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.AddressLine2
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_AddressLine2_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_AddressLine2", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_AddressLine2") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' A blank second line is common, and this check removes it from Browse views
					' unless the hook forces Show.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_AddressLine2 = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property Debtor_Town As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Town Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.Town
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Town_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_Town", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("Town", "Town")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Town") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' Town follows the same rule: blank or missing hides the field in Browse mode
					' only.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_Town = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property Debtor_County As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(County Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.County
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_County_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_County", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_County") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_County = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Post code also uses MaxLength 10. Its placeholder is longer than that limit, but it appears
	''' only in design mode.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property Debtor_PostCode As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PostCode Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.PostCode
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_PostCode_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_PostCode", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_PostCode") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' A missing debtor or an empty post code hides the field in Browse mode; other
					' modes always show it.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_PostCode = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property Debtor_Email As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Email Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.Email
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Email_Label As String
		Get
			Dim mSt As String = ""
			If UserGetLabelDsc("Debtor_Email", mSt) = False Then
				mSt = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return mSt
		End Get
	End Property

	Public ReadOnly Property Debtor_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Email") 'Enumerated Check
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case Else
					' Email visibility uses only the stored text. A non-empty value shows the
					' field in Browse mode whatever its content.
					Select Case ViewMode
						Case EnumViewModes.Browse
							'Hide if empty in browse mode
							If Debtor_Email = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Finance email follows the same pattern: a bracketed placeholder in design mode, and Nothing
	''' when Debtor_DebtorLK is not set.
	''' </summary>
	<VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
	Public ReadOnly Property Debtor_FinanceEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FinanceEmail Value)"
			Else
				Dim mDebtor = Debtor_DebtorLK
				If mDebtor Is Nothing Then
					Return Nothing
				Else
					Return mDebtor.FinanceEmail
				End If
			End If
		End Get
	End Property

#End Region

End Class
