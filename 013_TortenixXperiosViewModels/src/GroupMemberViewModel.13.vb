' Presents the debtor record held in Debtor_DebtorLK as read-only properties of the group member
' view model, so that views can show it without loading the debtor themselves. Each debtor field
' has a raw getter, and where relevant a _Formatted text, a _Label caption and one or more
' _Visible flags. Each raw getter returns a fixed sample in design mode. Otherwise it reads
' through the null-conditional operator, so a missing debtor gives Nothing for text and dates and
' zero for amounts. The _Formatted, _Label and _Visible getters first consult a user hook keyed by
' the property name, and use built-in rules only when that hook declines.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Properties for Look Up table Debtor_DebtorLK"


   ''' <summary>
   ''' The VSEditor attribute links this property to the AccountNo column of tblDebtor with a
   ''' 30-character limit; every raw debtor field below carries the same kind of mapping.
   ''' </summary>
   <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
   Public ReadOnly Property Debtor_AccountNo() As String
       Get
           ' The placeholder lets a designer render text with no debtor loaded; at run time a
           ' Nothing Debtor_DebtorLK yields Nothing instead of raising an error.
           If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
           Return Debtor_DebtorLK?.AccountNo
       End Get
   End Property

   Public ReadOnly Property Debtor_AccountNo_Label() As String
       Get
           Dim strret = ""
           ' The hook is asked with the full key "Debtor_AccountNo". When it returns True,
           ' whatever it left in strret is returned as is, even an empty string. Only on False is
           ' the language table consulted, with the shorter key "AccountNo" and "Account No" as
           ' the fallback text.
           If UserGetLabelDsc("Debtor_AccountNo", strret) = False Then
               strret = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
       Get


           ' The user setting from UserCodeCheckVisibility decides first. Hide and Show are absolute, and any
           ' value other than the three named ones hides the field.
           Select Case UserCodeCheckVisibility("Debtor_AccountNo")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   ' With no user setting, the result depends on the view mode. In filter, search,
                   ' view and insert modes an empty field is hidden, and every other mode shows it
                   ' whatever it holds.
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' Visual Basic's = treats a Nothing string as equal to "", so a missing
                           ' debtor record and an empty account number both hide the field here.
                           If Me.Debtor_AccountNo = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The status is a single-character code; its _Formatted getter turns it into readable text.
   ''' </summary>
   <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
   Public ReadOnly Property Debtor_DebtorStatus() As String
       Get
           ' The design-mode code "C" maps to "Closed" in the _Formatted getter, so the designer
           ' shows a real status caption.
           If Bootstrapper.IsDesignMode Then Return "C"
           Return Debtor_DebtorLK?.DebtorStatus
       End Get
   End Property


   Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String

       Get

           Dim strret = ""

           ' A value supplied by the user hook wins outright; the code-to-text mapping below runs
           ' only when the hook returns False.
           If UserGetFormattedValue("Debtor_DebtorStatus", strret) = False Then

               ' The Nothing test comes first, so a missing debtor or an unset status gives ""
               ' before any code matching is tried.
               If Me.Debtor_DebtorStatus Is Nothing Then Return ""

               ' Each known code maps to one caption: "C" gives "Closed", "H" gives "Held" and "N"
               ' gives "Normal".
               Select Case Me.Debtor_DebtorStatus
                   Case "C"
                       strret = "Closed"
                   Case "H"
                       strret = "Held"
                   Case "N"
                       strret = "Normal"
                   ' An unrecognised code, for example "X", shows as an empty string rather than
                   ' as the raw code, so any new status code appears blank until it is added here.
                   Case Else
                       strret = ""
               End Select
           End If


           Return strret
       End Get

   End Property


   Public ReadOnly Property Debtor_DebtorStatus_Label() As String
       Get
           Dim strret = ""
           ' Same lookup order as the account number label: the hook key is "Debtor_DebtorStatus"
           ' and the language key is "DebtorStatus".
           If UserGetLabelDsc("Debtor_DebtorStatus", strret) = False Then
               strret = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
       Get


           ' Same precedence as Debtor_AccountNo_Visible: Hide and Show decide outright,
           ' Notspecified falls through to the view-mode rule, and any other setting hides the
           ' field.
           Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' In the four listed modes, a Nothing status hides the field in the
                           ' same way as an empty one.
                           If Me.Debtor_DebtorStatus = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' Each status option (Closed, Held, Normal) has its own UserCodeCheckVisibility key, separate from the
   ''' field's key. With no user setting the option is always shown, regardless of view mode or the
   ''' current status.
   ''' </summary>
   Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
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


   Public ReadOnly Property Debtor_DebtorStatus_Held_Visible() As Boolean
       Get


           ' Same rule as the Closed option, under its own key "Debtor_DebtorStatus_Held": only
           ' Hide or an unrecognised setting hides it.
           Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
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


   Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible() As Boolean
       Get


           ' Same rule again under "Debtor_DebtorStatus_Normal"; this flag does not depend on
           ' whether the current status is "N".
           Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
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
   ''' The date is nullable, so an unset date can be told apart from any real one.
   ''' </summary>
   <VSEditor("tblDebtor", "DebtAllowanceDate")>
   Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
       Get
           ' The sample date is parsed from text by CDate, which follows the current culture's
           ' parsing rules.
           If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
           Return Debtor_DebtorLK?.DebtAllowanceDate
       End Get
   End Property


   Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
       Get
           Dim strret = ""

           ' Because the hook is checked before the Nothing test, a user format can supply text
           ' even when the date is empty.
           If UserGetFormattedValue("Debtor_DebtAllowanceDate", strret) Then Return strret
           ' With no hook result and no date, the empty string set above is returned.
           If Me.Debtor_DebtAllowanceDate Is Nothing Then Return strret

           ' The pattern dd-MMM-yy gives a two-digit day, an abbreviated month name and a
           ' two-digit year. The design-mode date of 1 January 2000 becomes "01-Jan-00" under an
           ' English culture, and the month name follows the current culture.
           strret = String.Format("{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DebtAllowanceDate", strret) = False Then
               ' The hook key keeps the "Debtor_" prefix, but the language key does not.
               strret = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' Dates are tested with Is Nothing rather than = "": only an unset
                           ' value counts as empty, and any real date keeps the field visible.
                           If Me.Debtor_DebtAllowanceDate Is Nothing Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' Notes can be up to 4000 characters. No _Formatted getter exists for them, so views show the
   ''' raw text.
   ''' </summary>
   <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
   Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
       Get
           If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
           ' This returns Nothing both when no debtor is loaded and when the debtor has no notes.
           Return Debtor_DebtorLK?.DebtAllowanceNotes
       End Get
   End Property

   Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DebtAllowanceNotes", strret) = False Then
               strret = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' As with the other text fields, Nothing and "" both hide the notes in
                           ' the four listed modes.
                           If Me.Debtor_DebtAllowanceNotes = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The installment option is another single-character code, mapped to text by
   ''' Debtor_InstallmentOption_Formatted.
   ''' </summary>
   <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
   Public ReadOnly Property Debtor_InstallmentOption() As String
       Get
           ' The design-mode "A" maps to "On Application Or Offer", so designers see a full
           ' caption.
           If Bootstrapper.IsDesignMode Then Return "A"
           Return Debtor_DebtorLK?.InstallmentOption
       End Get
   End Property


   Public ReadOnly Property Debtor_InstallmentOption_Formatted() As String

       Get

           Dim strret = ""

           ' The hook takes precedence over the code mapping, in the same way as for the status
           ' field.
           If UserGetFormattedValue("Debtor_InstallmentOption", strret) = False Then

               If Me.Debtor_InstallmentOption Is Nothing Then Return ""

               ' "A" gives "On Application Or Offer" and "I" gives "On Invoice"; any other code
               ' gives "".
               Select Case Me.Debtor_InstallmentOption
                   Case "A"
                       strret = "On Application Or Offer"
                   Case "I"
                       strret = "On Invoice"
                   Case Else
                       strret = ""
               End Select
           End If


           Return strret
       End Get

   End Property

   Public ReadOnly Property Debtor_InstallmentOption_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_InstallmentOption", strret) = False Then
               strret = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_InstallmentOption_Visible() As Boolean
       Get


           ' Hide and Show decide outright; with no setting, an empty option is hidden only in
           ' filter, search, view and insert modes.
           Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           If Me.Debtor_InstallmentOption = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' This option has its own UserCodeCheckVisibility key, like the status options. It is shown unless the user
   ''' setting says Hide or holds an unrecognised value, whatever the view mode or current option.
   ''' </summary>
   Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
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


   Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible() As Boolean
       Get


           ' This flag has its own key, "Debtor_InstallmentOption_OnInvoice". Like the other
           ' option flags, it ignores view mode and the current value.
           Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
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
   ''' The sort code column allows 8 characters.
   ''' </summary>
   <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
   Public ReadOnly Property Debtor_DDSortCode() As String
       Get
           If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
           Return Debtor_DebtorLK?.DDSortCode
       End Get
   End Property

   Public ReadOnly Property Debtor_DDSortCode_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDSortCode", strret) = False Then
               ' The fallback caption "DDSort Code" is the one shown when neither the hook nor the
               ' language table supplies a label.
               strret = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' In the four listed modes, a blank sort code or a missing debtor hides
                           ' the field.
                           If Me.Debtor_DDSortCode = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The account number column is also limited to 8 characters.
   ''' </summary>
   <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
   Public ReadOnly Property Debtor_DDAccountNo() As String
       Get
           If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
           Return Debtor_DebtorLK?.DDAccountNo
       End Get
   End Property

   Public ReadOnly Property Debtor_DDAccountNo_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDAccountNo", strret) = False Then
               ' Lookup order is hook key "Debtor_DDAccountNo", then language key "DDAccountNo",
               ' with "DDAccount No" as the default.
               strret = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' A Nothing or empty account number hides the field in filter, search,
                           ' view and insert modes.
                           If Me.Debtor_DDAccountNo = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The account name column allows up to 60 characters.
   ''' </summary>
   <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
   Public ReadOnly Property Debtor_DDAccountName() As String
       Get
           If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
           Return Debtor_DebtorLK?.DDAccountName
       End Get
   End Property

   Public ReadOnly Property Debtor_DDAccountName_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDAccountName", strret) = False Then
               ' Language key "DDAccountName" with the default "DDAccount Name", used only when
               ' the hook declines.
               strret = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' Same emptiness rule as the other text fields: Nothing equals "" under
                           ' Visual Basic string comparison.
                           If Me.Debtor_DDAccountName = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' Unlike the dates, this property is a plain Decimal, so callers never receive Nothing.
   ''' </summary>
   <VSEditor("tblDebtor", "DDAmount")>
   Public ReadOnly Property Debtor_DDAmount() As Decimal
       Get
           If Bootstrapper.IsDesignMode Then Return 1D
           ' If(..., 0D) turns both a missing debtor and a missing amount into zero, so callers
           ' cannot tell either case apart from a true zero amount.
           Return If(Debtor_DebtorLK?.DDAmount, 0D)
       End Get
   End Property

   Public ReadOnly Property Debtor_DDAmount_Formatted() As String
       Get
           Dim strret = ""


           ' With no hook text no null check is needed, and a missing debtor is formatted as a
           ' zero currency amount.
           If UserGetFormattedValue("Debtor_DDAmount", strret) Then Return strret

           ' The "c" format uses the current culture's currency symbol and decimal places. The
           ' design-mode 1D shows as "£1.00" under en-GB.
           strret = String.Format("{0:c}", Me.Debtor_DDAmount)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_DDAmount_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDAmount", strret) = False Then
               ' The default caption equals the language key, "DDAmount", because this fallback
               ' text has no added spacing.
               strret = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDAmount")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' Zero hides the amount in the four listed modes. Because 0D stands for
                           ' both "missing" and "zero", a debtor whose amount really is zero is
                           ' hidden too.
                           If Me.Debtor_DDAmount = 0D Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The reference column allows 50 characters.
   ''' </summary>
   <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
   Public ReadOnly Property Debtor_DDRef() As String
       Get
           If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
           Return Debtor_DebtorLK?.DDRef
       End Get
   End Property


   Public ReadOnly Property Debtor_DDRef_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDRef", strret) = False Then
               ' Both the language key and the default caption are "DDRef".
               strret = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDRef")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' A blank or missing reference hides the field in the four listed
                           ' modes; other modes always show it.
                           If Me.Debtor_DDRef = "" Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' This date is nullable, so a direct debit with no start date set stays distinct from any real
   ''' date.
   ''' </summary>
   <VSEditor("tblDebtor", "DDStartDate")>
   Public ReadOnly Property Debtor_DDStartDate() As Date?
       Get
           If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
           ' The result is Nothing when either the debtor or its start date is missing.
           Return Debtor_DebtorLK?.DDStartDate
       End Get
   End Property


   Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
       Get
           Dim strret = ""


           ' The hook runs before the Nothing check, so it can supply text for an unset start
           ' date.
           If UserGetFormattedValue("Debtor_DDStartDate", strret) Then Return strret
           If Me.Debtor_DDStartDate Is Nothing Then Return strret

           ' Same dd-MMM-yy pattern as the other dates, so a start date of 5 March 2024 shows as
           ' "05-Mar-24" under an English culture.
           strret = String.Format("{0:dd-MMM-yy}", Me.Debtor_DDStartDate)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_DDStartDate_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDStartDate", strret) = False Then
               ' Language key "DDStartDate" with the default "DDStart Date".
               strret = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' An unset start date hides the field only in filter, search, view and
                           ' insert modes.
                           If Me.Debtor_DDStartDate Is Nothing Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The next payment date is nullable, like the other dates.
   ''' </summary>
   <VSEditor("tblDebtor", "DDNextPaymentDate")>
   Public ReadOnly Property Debtor_DDNextPaymentDate() As Date?
       Get
           If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
           Return Debtor_DebtorLK?.DDNextPaymentDate
       End Get
   End Property


   Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted() As String
       Get
           Dim strret = ""


           ' The user hook comes first, then the Nothing check, then the fixed pattern.
           If UserGetFormattedValue("Debtor_DDNextPaymentDate", strret) Then Return strret
           If Me.Debtor_DDNextPaymentDate Is Nothing Then Return strret

           ' The same two-digit-year pattern is used, so dates a century apart format the same
           ' way.
           strret = String.Format("{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDNextPaymentDate", strret) = False Then
               ' Language key "DDNextPaymentDate", default "DDNext Payment Date".
               strret = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDNextPaymentDate_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' With no user setting, a missing next payment date hides the field in
                           ' the four listed modes.
                           If Me.Debtor_DDNextPaymentDate Is Nothing Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' A plain Decimal, mapped from a possibly missing value in the same way as Debtor_DDAmount.
   ''' </summary>
   <VSEditor("tblDebtor", "DDSubmittedAmount")>
   Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
       Get
           If Bootstrapper.IsDesignMode Then Return 1D
           ' Zero stands in for both a missing debtor and a missing submitted amount.
           Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
       End Get
   End Property


   Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted() As String
       Get
           Dim strret = ""


           If UserGetFormattedValue("Debtor_DDSubmittedAmount", strret) Then Return strret

           ' Formatted with the culture's currency pattern; a missing debtor shows as a zero
           ' currency amount.
           strret = String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)

           Return strret
       End Get
   End Property


   Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDSubmittedAmount", strret) = False Then
               ' Language key "DDSubmittedAmount", default "DDSubmitted Amount".
               strret = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDSubmittedAmount_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' A zero submitted amount, or a missing debtor that reads as zero,
                           ' hides the field in the four listed modes.
                           If Me.Debtor_DDSubmittedAmount = 0D Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property


   ''' <summary>
   ''' The submitted date is nullable; Nothing means no date is recorded or no debtor is loaded.
   ''' </summary>
   <VSEditor("tblDebtor", "DDSubmittedDate")>
   Public ReadOnly Property Debtor_DDSubmittedDate() As Date?
       Get
           If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
           Return Debtor_DebtorLK?.DDSubmittedDate
       End Get
   End Property


   Public ReadOnly Property Debtor_DDSubmittedDate_Formatted() As String
       Get
           Dim strret = ""

           ' Hook first, so a user format applies even when no submission date exists.
           If UserGetFormattedValue("Debtor_DDSubmittedDate", strret) Then Return strret
           If Me.Debtor_DDSubmittedDate Is Nothing Then Return strret

           ' Uses the same dd-MMM-yy pattern as the other debtor dates.
           strret = String.Format("{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_DDSubmittedDate", strret) = False Then
               ' Language key "DDSubmittedDate", default "DDSubmitted Date".
               strret = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
           End If
           Return strret

       End Get
   End Property


   Public ReadOnly Property Debtor_DDSubmittedDate_Visible() As Boolean
       Get


           Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Return False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   Return True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   Select Case ViewMode
                       Case eCurrentViewMode.FilterItem, eCurrentViewMode.SearchItem, eCurrentViewMode.ViewItem, eCurrentViewMode.InsertItem
                           ' An unset submission date hides the field in filter, search, view and
                           ' insert modes.
                           If Me.Debtor_DDSubmittedDate Is Nothing Then Return False
                           Return True
                       Case Else
                           Return True
                   End Select
               Case Else
                   Return False
           End Select

       End Get
   End Property

   ''' <summary>
   ''' The Gift Aid agreement date is nullable, like the other dates.
   ''' </summary>
   <VSEditor("tblDebtor", "GiftAidAgreementDate")>
   Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
       Get
           If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
           ' Reads the date through the null-conditional operator, so a missing debtor gives
           ' Nothing.
           Return Debtor_DebtorLK?.GiftAidAgreementDate
       End Get
   End Property


   Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
       Get
           Dim strret = ""


           ' The user format takes precedence, even over an empty date.
           If UserGetFormattedValue("Debtor_GiftAidAgreementDate", strret) Then Return strret
           If Me.Debtor_GiftAidAgreementDate Is Nothing Then Return strret

           ' Formatting matches the other dates, so 1 January 2000 appears as "01-Jan-00" under an
           ' English culture.
           strret = String.Format("{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)

           Return strret
       End Get
   End Property

   Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
       Get
           Dim strret = ""
           If UserGetLabelDsc("Debtor_GiftAidAgreementDate", strret) = False Then
               ' Language key "GiftAidAgreementDate", with "Gift Aid Agreement Date" as the
               ' default caption.
               strret = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
           End If
           Return strret

       End Get
   End Property


#End Region


End Class
