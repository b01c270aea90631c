' Exposes read-only display properties on DLAdjustmentViewModel for fields from its linked
' bursary, credit reason and debtor lookups. Each field gets a value property, and some also get
' Label, Visible or Formatted properties. Value properties read the lookup through ?., so an unset
' lookup gives Nothing, or 0 for amounts, and design mode returns fixed samples. Label, Visible
' and Formatted first defer to UserGetLabelDsc, UserCodeCheckVisibility or UserGetFormattedValue
' and fall back to built-in rules only when that hook gives no answer. Await
' EnsureDebtor_DebtorLKLoadedAsync before reading any Debtor_ value, because until then those
' properties have nothing to read.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModel
	Inherits ContactLedgerViewModel

''' <summary>
''' Decides whether the bursary description is shown. A Hide or Show result from
''' UserCodeCheckVisibility settles it outright. Only Notspecified falls through to the default
''' rule, where View mode hides an empty value and every other mode shows the field so it can be
''' filled in. Visual Basic's = treats a Nothing string as equal to "", so a missing value hides the
''' field just as an empty one does.
''' </summary>
Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Bursary2_BursaryDsc = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		' Reached only if the enum value matches none of the three cases. Nothing converts to
		' False for a Boolean, so such a value hides the field.
		Return Nothing
	End Get
End Property

''' <summary>
''' Builds the caption. If UserGetLabelDsc returns True, whatever it left in res is used; otherwise
''' the text comes from XperiosLanguage, using the key "Archive" and the English text passed with
''' it.
''' </summary>
Public ReadOnly Property Bursary2_Archive_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Bursary2_Archive", res) Then
			res = XperiosLanguage.GetLanguageString("Archive", "Archive")
		End If
		Return res
	End Get
End Property

''' <summary>
''' Archive has no value check. When no user rule applies, it is shown in every mode, View included.
''' The inner Select with only Case Else keeps the same shape as the other Visible properties.
''' </summary>
Public ReadOnly Property Bursary2_Archive_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Bursary2_Archive")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The display value for the dataset element with the same name.
''' </summary>
<VSEditor("tblCreditReason", "CreditReasonDsc", MaxLength:=100)>
Public ReadOnly Property CreditReason_CreditReasonDsc As String
	Get
		' Design mode returns a fixed placeholder instead of reading the lookup, so the designer
		' has sample text to lay out.
		If Bootstrapper.IsDesignMode Then
			Return "(CreditReasonDsc Value)"
		End If
		' The ?. operator yields Nothing when CreditReason_CreditReasonLK is unset, so the
		' description becomes Nothing instead of throwing.
		Return CreditReason_CreditReasonLK?.CreditReasonDsc
	End Get
End Property

Public ReadOnly Property CreditReason_CreditReasonDsc_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("CreditReason_CreditReasonDsc", res) Then
			res = XperiosLanguage.GetLanguageString("CreditReasonDsc", "Credit Reason")
		End If
		Return res
	End Get
End Property


''' <summary>
''' In View mode, a Nothing from an unset credit reason lookup hides the field, because the
''' comparison with "" treats it as empty.
''' </summary>
Public ReadOnly Property CreditReason_CreditReasonDsc_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("CreditReason_CreditReasonDsc")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.CreditReason_CreditReasonDsc = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

Public ReadOnly Property CreditReason_Archive_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("CreditReason_Archive", res) Then
			res = XperiosLanguage.GetLanguageString("Archive", "Archive")
		End If
		Return res
	End Get
End Property

''' <summary>
''' Like the bursary Archive flag, this is shown in all modes unless a user rule hides it.
''' </summary>
Public ReadOnly Property CreditReason_Archive_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("CreditReason_Archive")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Creates and loads the debtor lookup on demand, and every Debtor_ property depends on it. It does
''' nothing if a lookup already exists, so an existing instance is kept even if Debtor_DebtorKey has
''' since changed.
''' </summary>
Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
	' A key of 0 or below creates nothing. Every Debtor_ property then returns Nothing, or 0 for
	' the amounts, and in View mode the default visibility rules hide those fields.
	If Me.Debtor_DebtorLK Is Nothing AndAlso Me.Debtor_DebtorKey > 0 Then
		' The lookup is assigned before the load is awaited. During the await, Debtor_ properties
		' read an instance with only DebtorKey set, and a second call sees it is not Nothing and
		' returns without loading again.
		Me.Debtor_DebtorLK = New LKDebtorViewModel With {
			.DebtorKey = Me.Debtor_DebtorKey
		}
		Await Me.Debtor_DebtorLK.LoadAsync(True, Nothing)
	End If
End Function

''' <summary>
''' The account number.
''' </summary>
<VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
Public ReadOnly Property Debtor_AccountNo As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(AccountNo Value)"
		End If
		' Returns Nothing while the debtor lookup is unset, which the Visible rule below treats as
		' empty.
		Return Debtor_DebtorLK?.AccountNo
	End Get
End Property

Public ReadOnly Property Debtor_AccountNo_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_AccountNo", res) Then
			res = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
		End If
		Return res
	End Get
End Property


''' <summary>
''' Uses the same default rule as the other text fields. The value is compared with "", so an
''' unloaded debtor hides the account number in View mode.
''' </summary>
Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_AccountNo")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_AccountNo = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The value of the debtor status.
''' </summary>
<VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
Public ReadOnly Property Debtor_DebtorStatus As String
	Get
		' The design-mode sample is "C", one of the codes the formatter below maps, so the
		' designer has a known code to show.
		If Bootstrapper.IsDesignMode Then
			Return "C"
		End If
		Return Debtor_DebtorLK?.DebtorStatus
	End Get
End Property

''' <summary>
''' UserGetFormattedValue gets the first chance to supply the text. If it returns False, the
''' one-letter code is mapped here: C becomes Closed, H becomes Held and N becomes Normal. Nothing
''' and any other code give an empty string, so "X" shows as blank.
''' </summary>
Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DebtorStatus", res) Then
			If Me.Debtor_DebtorStatus Is Nothing Then Return ""
			Select Case Me.Debtor_DebtorStatus
				Case "C"
					Return "Closed"
				Case "H"
					Return "Held"
				Case "N"
					Return "Normal"
				Case Else
					Return ""
			End Select
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DebtorStatus_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DebtorStatus", res) Then
			res = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' The raw code is tested, not the formatted text. A code outside C, H and
						' N still counts as present, so the field stays visible in View mode even
						' though its formatted text is blank.
						If Me.Debtor_DebtorStatus = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Visibility of the Closed choice itself. It has no ViewMode or value check, so unless a user rule
''' says Hide, the option is offered.
''' </summary>
Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Return True

		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Same option-level rule as Closed, applied to the Held choice.
''' </summary>
Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Return True

		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Same option-level rule as Closed, applied to the Normal choice.
''' </summary>
Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Return True

		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The allowance date.
''' </summary>
<VSEditor("tblDebtor", "DebtAllowanceDate")>
Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
	Get
		' Design mode returns a fixed sample date so date layouts have something to render.
		If Bootstrapper.IsDesignMode Then
			Return CDate("01-Jan-2000")
		End If
		' Through ?. this stays a Date? and is Nothing when either the lookup or its date is
		' unset.
		Return Debtor_DebtorLK?.DebtAllowanceDate
	End Get
End Property

''' <summary>
''' Formats with CurrentUICulture as dd-MMM-yy, so 1 January 2000 becomes 01-Jan-00 under an English
''' UI culture. An unset date returns "" before formatting.
''' </summary>
Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", res) Then
			If Me.Debtor_DebtAllowanceDate Is Nothing Then Return ""
			Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", res) Then
			res = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' Dates have no empty string, so Is Nothing serves as the empty test. Any
						' set date keeps the field visible in View mode.
						If Me.Debtor_DebtAllowanceDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Notes detailing the reason and  any extra information.
''' </summary>
<VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
Public ReadOnly Property Debtor_DebtAllowanceNotes As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(DebtAllowanceNotes Value)"
		End If
		' A Nothing result here hides the notes in View mode, through the "" comparison in the
		' Visible property.
		Return Debtor_DebtorLK?.DebtAllowanceNotes
	End Get
End Property

Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", res) Then
			res = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_DebtAllowanceNotes = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The value of the installment option..
''' </summary>
<VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
Public ReadOnly Property Debtor_InstallmentOption As String
	Get
		' The design-mode sample "A" is a code the formatter below maps, giving the designer a
		' readable option.
		If Bootstrapper.IsDesignMode Then
			Return "A"
		End If
		Return Debtor_DebtorLK?.InstallmentOption
	End Get
End Property

Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_InstallmentOption", res) Then
			If Me.Debtor_InstallmentOption Is Nothing Then Return ""
			Select Case Me.Debtor_InstallmentOption
				Case "A"
					Return "On Application Or Offer"
				Case "I"
					Return "On Invoice"
				Case Else
					Return ""
			End Select
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_InstallmentOption_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_InstallmentOption", res) Then
			res = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' As with debtor status, an unmapped code is non-empty, so the field stays
						' visible in View mode while its formatted text is blank.
						If Me.Debtor_InstallmentOption = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' Option-level visibility for the A choice. Without a user rule it is shown regardless of
''' ViewMode.
''' </summary>
Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Return True

		End Select
		Return Nothing
	End Get
End Property

Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Return True

		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The Sort Code that is to be used.
''' </summary>
<VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
Public ReadOnly Property Debtor_DDSortCode As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(DDSortCode Value)"
		End If
		Return Debtor_DebtorLK?.DDSortCode
	End Get
End Property

Public ReadOnly Property Debtor_DDSortCode_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDSortCode", res) Then
			res = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
		End If
		Return res
	End Get
End Property


''' <summary>
''' Uses the same default text rule as the other text fields: an empty or unloaded sort code is
''' hidden only in View mode.
''' </summary>
Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_DDSortCode = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDAccountNo.
''' </summary>
<VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
Public ReadOnly Property Debtor_DDAccountNo As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(DDAccountNo Value)"
		End If
		Return Debtor_DebtorLK?.DDAccountNo
	End Get
End Property

Public ReadOnly Property Debtor_DDAccountNo_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDAccountNo", res) Then
			res = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
		End If
		Return res
	End Get
End Property


''' <summary>
''' An empty or unloaded account number is hidden only in View mode, as for the sort code.
''' </summary>
Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_DDAccountNo = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDAccountName.
''' </summary>
<VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
Public ReadOnly Property Debtor_DDAccountName As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(DDAccountName Value)"
		End If
		Return Debtor_DebtorLK?.DDAccountName
	End Get
End Property

Public ReadOnly Property Debtor_DDAccountName_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDAccountName", res) Then
			res = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
		End If
		Return res
	End Get
End Property


''' <summary>
''' An empty or unloaded account name is hidden only in View mode, as for the other DD text fields.
''' </summary>
Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_DDAccountName = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDAmount.
''' </summary>
<VSEditor("tblDebtor", "DDAmount")>
Public ReadOnly Property Debtor_DDAmount As Decimal
	Get
		If Bootstrapper.IsDesignMode Then
			Return 1
		End If
		' If(..., 0D) turns the Decimal? produced by ?. into 0 when the lookup is unset. The
		' property is therefore never Nothing, and a missing debtor reads as zero.
		Return If(Debtor_DebtorLK?.DDAmount, 0D)
	End Get
End Property

Public ReadOnly Property Debtor_DDAmount_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DDAmount", res) Then
			' No Nothing check is needed because the value is never Nothing. {0:c} without a
			' provider uses the thread's CurrentCulture, not the CurrentUICulture the date fields
			' use, so 1 shows as £1.00 under en-GB.
			Return String.Format("{0:c}", Me.Debtor_DDAmount)
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DDAmount_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDAmount", res) Then
			res = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDAmount")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' Zero is the empty test for amounts. A real amount of 0 and an unset
						' lookup look the same, and both hide the field in View mode.
						If Me.Debtor_DDAmount = 0 Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDRef.
''' </summary>
<VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
Public ReadOnly Property Debtor_DDRef As String
	Get
		If Bootstrapper.IsDesignMode Then
			Return "(DDRef Value)"
		End If
		Return Debtor_DebtorLK?.DDRef
	End Get
End Property

Public ReadOnly Property Debtor_DDRef_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDRef", res) Then
			res = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
		End If
		Return res
	End Get
End Property


''' <summary>
''' An empty or unloaded reference is hidden only in View mode, as for the other DD text fields.
''' </summary>
Public ReadOnly Property Debtor_DDRef_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDRef")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						If Me.Debtor_DDRef = "" Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDStartDate.
''' </summary>
<VSEditor("tblDebtor", "DDStartDate")>
Public ReadOnly Property Debtor_DDStartDate As Date?
	Get
		If Bootstrapper.IsDesignMode Then
			Return CDate("01-Jan-2000")
		End If
		' Nothing when the lookup or the stored start date is unset; the formatter and the Visible
		' rule both check for it.
		Return Debtor_DebtorLK?.DDStartDate
	End Get
End Property

Public ReadOnly Property Debtor_DDStartDate_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DDStartDate", res) Then
			If Me.Debtor_DDStartDate Is Nothing Then Return ""
			' Uses the same dd-MMM-yy pattern and CurrentUICulture as the allowance date, so every
			' date in this class renders in one style.
			Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DDStartDate_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDStartDate", res) Then
			res = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' An unset start date hides the field in View mode; other modes show it so
						' it can be entered.
						If Me.Debtor_DDStartDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDNextPaymentDate.
''' </summary>
<VSEditor("tblDebtor", "DDNextPaymentDate")>
Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
	Get
		If Bootstrapper.IsDesignMode Then
			Return CDate("01-Jan-2000")
		End If
		' Like the start date, this is Nothing until the lookup supplies a date.
		Return Debtor_DebtorLK?.DDNextPaymentDate
	End Get
End Property

Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", res) Then
			If Me.Debtor_DDNextPaymentDate Is Nothing Then Return ""
			' Formats the next payment date the same way as the start date, returning "" before
			' formatting when the date is unset.
			Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", res) Then
			res = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' An unset next payment date hides the field in View mode only.
						If Me.Debtor_DDNextPaymentDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property

''' <summary>
''' The DDSubmittedAmount.
''' </summary>
<VSEditor("tblDebtor", "DDSubmittedAmount")>
Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
	Get
		If Bootstrapper.IsDesignMode Then
			Return 1
		End If
		' Coalesces to 0 like DDAmount, so an unloaded debtor reads as a zero submitted amount.
		Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
	End Get
End Property

Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
	Get
		Dim res As String = ""
		If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", res) Then
			' Currency formatting follows CurrentCulture, as for DDAmount.
			Return String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
		End If
		Return res
	End Get
End Property

Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
	Get
		Dim res As String = ""
		If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", res) Then
			res = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
		End If
		Return res
	End Get
End Property


Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select Case ViewMode
					Case EntityViewMode.View
						' A submitted amount of zero, including one from an unloaded debtor, hides
						' the field in View mode.
						If Me.Debtor_DDSubmittedAmount = 0 Then
							Return False
						Else
							Return True
						End If
					Case Else
						Return True
				End Select
		End Select
		Return Nothing
	End Get
End Property


End Class
