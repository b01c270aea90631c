' Exposes read-only debtor fields on ActivityPlanViewModel for display, each read from the
' Debtor_DebtorLK lookup record. Every field comes as a group: the raw value, a _Label caption,
' for some fields a _Formatted text, and for most a _Visible flag. The extra properties all read
' the raw property again, so any change to how a value is fetched flows into them. Formatted,
' label and visibility getters first ask the user hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility, keyed by the property name as a string, and use the built-in rules only
' when the hook does not decide. In design mode the value getters return fixed samples and never
' touch the lookup.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel
    '
    '-----------------------------------------------------------------------------------------
    '                                       Lookup Item
    '-----------------------------------------------------------------------------------------


#Region "Debtor Fields"

#Region "DebtorStatus Field"
    ''' <summary>
    ''' The attribute carries the tblDebtor table, the DebtorStatus column and a MaxLength of 1,
    ''' matching the one-letter codes that Debtor_DebtorStatus_Formatted understands.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The design-mode sample "C" is one of the mapped codes, so the formatted text also
            ' shows a real caption in the designer.
            If Bootstrapper.IsDesignMode Then Return "C"
            ' The null-conditional read gives Nothing when no debtor lookup is loaded. Assigning
            ' to the property name sets the value the getter returns when it ends.
            Debtor_DebtorStatus = Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            ' Starts empty. This same variable is handed to the hook and is returned if the hook
            ' claims the field.
            Debtor_DebtorStatus_Formatted = ""
            ' A True result from the user hook wins outright, and the built-in code mapping below
            ' is skipped.
            If UserGetFormattedValue("Debtor_DebtorStatus", Debtor_DebtorStatus_Formatted) Then Return Debtor_DebtorStatus_Formatted
            ' With no status loaded the text is empty rather than a caption.
            If Debtor_DebtorStatus Is Nothing Then Return ""

            ' Maps each stored code to its caption, so "H" gives "Held". Any code not listed, such
            ' as "X", falls to Case Else and shows as empty text.
            Select Case Debtor_DebtorStatus
                Case "C"
                    Return "Closed"
                Case "H"
                    Return "Held"
                Case "N"
                    Return "Normal"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            ' The hook may supply a site-specific caption. Otherwise the caption comes from
            ' XperiosLanguage for the key "DebtorStatus", with the English text as the second
            ' argument.
            Debtor_DebtorStatus_Label = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", Debtor_DebtorStatus_Label) Then Return Debtor_DebtorStatus_Label
            Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' The hook decides first: Hide and Show are final. With Notspecified, a flexible
            ' detail view shows the field only when it holds a value; every other view shows it.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a string to "" is also True for Nothing. So a missing
                    ' status and an empty status both hide the field in the flexible detail view,
                    ' while "N" keeps it visible.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DebtorStatus = "", False, True) Else Return True
            End Select
            ' Reached only when the hook returns a value other than the three handled members.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Controls the visibility of one status option rather than the field. Unlike the field flag,
    ''' Notspecified shows it whatever the view mode or the current status.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            ' The hook key is the field key plus "_" plus the option name, here
            ' "Debtor_DebtorStatus_Closed".
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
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
    ''' Same rule for the Held option, keyed "Debtor_DebtorStatus_Held".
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
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Normal option, keyed "Debtor_DebtorStatus_Normal".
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
            Return False
        End Get
    End Property

#End Region
#Region "DebtAllowanceDate Field"
    ''' <summary>
    ''' A nullable date, so a debtor with no allowance date reads as Nothing rather than a default
    ''' date.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As DateTime?
        Get
            ' The design-mode sample is a fixed date parsed by CDate, so the date format can be
            ' previewed.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or holds no date.
            Debtor_DebtAllowanceDate = Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            ' Stays empty when the hook declines and no date is present, because the line below
            ' only assigns when HasValue is True.
            Debtor_DebtAllowanceDate_Formatted = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", Debtor_DebtAllowanceDate_Formatted) Then Return Debtor_DebtAllowanceDate_Formatted
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year.
            ' It uses the current UI culture, so the month abbreviation follows the user's display
            ' language.
            If Debtor_DebtAllowanceDate.HasValue Then Debtor_DebtAllowanceDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Debtor_DebtAllowanceDate_Label = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", Debtor_DebtAllowanceDate_Label) Then Return Debtor_DebtAllowanceDate_Label
            ' Caption lookup uses the key "DebtAllowanceDate", with "Debt Allowance Date" as the
            ' English text argument.
            Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Date fields test Is Nothing instead of comparing to "". A missing date hides
                    ' the field in the flexible detail view; any present date shows it.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DebtAllowanceDate Is Nothing, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DebtAllowanceNotes Field"
    ''' <summary>
    ''' A free-text column with a MaxLength of 4000. It has a value, label and visibility, but no
    ''' _Formatted text, so it is shown as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The design-mode sample is a placeholder text naming the field.
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' Nothing when no debtor lookup is loaded.
            Debtor_DebtAllowanceNotes = Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Debtor_DebtAllowanceNotes_Label = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", Debtor_DebtAllowanceNotes_Label) Then Return Debtor_DebtAllowanceNotes_Label
            ' Caption key "DebtAllowanceNotes", with "Debt Allowance Notes" as the English text
            ' argument.
            Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or missing notes hide the field in the flexible detail view, because
                    ' the "" comparison also matches Nothing.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DebtAllowanceNotes = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "InstallmentOption Field"
    ''' <summary>
    ''' A one-letter code column. Debtor_InstallmentOption_Formatted maps two codes, "A" and "I".
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The design-mode sample "A" maps to a real caption, so the formatted text previews
            ' too.
            If Bootstrapper.IsDesignMode Then Return "A"
            ' Nothing when no debtor lookup is loaded.
            Debtor_InstallmentOption = Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            ' Starts empty; the hook may claim the field through this variable.
            Debtor_InstallmentOption_Formatted = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", Debtor_InstallmentOption_Formatted) Then Return Debtor_InstallmentOption_Formatted
            ' No option loaded gives empty text.
            If Debtor_InstallmentOption Is Nothing Then Return ""

            ' "A" gives "On Application Or Offer" and "I" gives "On Invoice". Any other code gives
            ' an empty string.
            Select Case Debtor_InstallmentOption
                Case "A"
                    Return "On Application Or Offer"
                Case "I"
                    Return "On Invoice"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Debtor_InstallmentOption_Label = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", Debtor_InstallmentOption_Label) Then Return Debtor_InstallmentOption_Label
            ' Caption key "InstallmentOption", with "Installment Option" as the English text
            ' argument.
            Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset or empty option hides the field in the flexible detail view; other
                    ' views always show it unless the hook says Hide.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_InstallmentOption = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "A" option. The key joins the field key with the option caption with its
    ''' spaces removed. Notspecified always shows it.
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
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "I" option, keyed "Debtor_InstallmentOption_OnInvoice", following the same
    ''' rule.
    ''' </summary>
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
            Return False
        End Get
    End Property

#End Region
#Region "DDSortCode Field"
    ''' <summary>
    ''' A text column with a MaxLength of 8. It has no _Formatted text, so the stored text is shown
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' The design-mode sample is a placeholder naming the field.
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            ' Nothing when no debtor lookup is loaded.
            Debtor_DDSortCode = Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Debtor_DDSortCode_Label = ""
            If UserGetLabelDsc("Debtor_DDSortCode", Debtor_DDSortCode_Label) Then Return Debtor_DDSortCode_Label
            ' Caption key "DDSortCode". The English text argument keeps the prefix unspaced as
            ' "DDSort Code".
            Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or missing value hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDSortCode = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDAccountNo Field"
    ''' <summary>
    ''' A text column with a MaxLength of 8, shown as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            ' Nothing when no debtor lookup is loaded.
            Debtor_DDAccountNo = Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Debtor_DDAccountNo_Label = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", Debtor_DDAccountNo_Label) Then Return Debtor_DDAccountNo_Label
            ' Caption key "DDAccountNo", with "DDAccount No" as the English text argument.
            Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or missing value hides the field in the flexible detail view; other
                    ' views show it.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDAccountNo = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDAccountName Field"
    ''' <summary>
    ''' A text column with a MaxLength of 60, shown as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            ' Nothing when no debtor lookup is loaded.
            Debtor_DDAccountName = Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Debtor_DDAccountName_Label = ""
            If UserGetLabelDsc("Debtor_DDAccountName", Debtor_DDAccountName_Label) Then Return Debtor_DDAccountName_Label
            ' Caption key "DDAccountName", with "DDAccount Name" as the English text argument.
            Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or missing name hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDAccountName = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDAmount Field"
    ''' <summary>
    ''' The property type is a plain Decimal, not nullable, so the visibility rule treats zero as
    ''' "no value".
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' A design-mode sample of 1 gives the currency format a non-zero amount to preview.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The amount read from the debtor lookup record.
            Debtor_DDAmount = Debtor_DebtorLK?.DDAmount
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            ' Starts empty; the hook may claim the field through this variable.
            Debtor_DDAmount_Formatted = ""
            If UserGetFormattedValue("Debtor_DDAmount", Debtor_DDAmount_Formatted) Then Return Debtor_DDAmount_Formatted
            ' "{0:c}" with no format provider uses the thread's current culture, while the date
            ' fields use the current UI culture. Under en-GB, 1 formats as "£1.00".
            Return String.Format("{0:c}", Debtor_DDAmount)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Debtor_DDAmount_Label = ""
            If UserGetLabelDsc("Debtor_DDAmount", Debtor_DDAmount_Label) Then Return Debtor_DDAmount_Label
            ' Here the key and the English text argument are the same string, "DDAmount".
            Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Amount fields compare to 0. In a flexible detail view an amount of 0.00 is
                    ' hidden and 12.50 is shown.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDAmount = 0, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDRef Field"
    ''' <summary>
    ''' A text column with a MaxLength of 50, shown as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
            ' Nothing when no debtor lookup is loaded.
            Debtor_DDRef = Debtor_DebtorLK?.DDRef
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Debtor_DDRef_Label = ""
            If UserGetLabelDsc("Debtor_DDRef", Debtor_DDRef_Label) Then Return Debtor_DDRef_Label
            ' The key and the English text argument are both "DDRef".
            Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or missing reference hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDRef = "", False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDStartDate Field"
    ''' <summary>
    ''' A nullable date, so an unset start date reads as Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As DateTime?
        Get
            ' Fixed sample date for the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or has no start date.
            Debtor_DDStartDate = Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Debtor_DDStartDate_Formatted = ""
            If UserGetFormattedValue("Debtor_DDStartDate", Debtor_DDStartDate_Formatted) Then Return Debtor_DDStartDate_Formatted
            ' Same day, month-abbreviation and two-digit-year pattern in the UI culture. With no
            ' date and no hook result, the text stays empty.
            If Debtor_DDStartDate.HasValue Then Debtor_DDStartDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Debtor_DDStartDate_Label = ""
            If UserGetLabelDsc("Debtor_DDStartDate", Debtor_DDStartDate_Label) Then Return Debtor_DDStartDate_Label
            ' Caption key "DDStartDate", with "DDStart Date" as the English text argument.
            Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing start date hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDStartDate Is Nothing, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDNextPaymentDate Field"
    ''' <summary>
    ''' A nullable date for the next payment.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As DateTime?
        Get
            ' Fixed sample date for the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or has no date.
            Debtor_DDNextPaymentDate = Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Debtor_DDNextPaymentDate_Formatted = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", Debtor_DDNextPaymentDate_Formatted) Then Return Debtor_DDNextPaymentDate_Formatted
            ' Formatted only when a date is present; otherwise the pre-set empty string is
            ' returned.
            If Debtor_DDNextPaymentDate.HasValue Then Debtor_DDNextPaymentDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Debtor_DDNextPaymentDate_Label = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", Debtor_DDNextPaymentDate_Label) Then Return Debtor_DDNextPaymentDate_Label
            ' Caption key "DDNextPaymentDate", with "DDNext Payment Date" as the English text
            ' argument.
            Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing date hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDNextPaymentDate Is Nothing, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDSubmittedAmount Field"
    ''' <summary>
    ''' A plain Decimal, like Debtor_DDAmount, so zero counts as empty for visibility.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' A design-mode sample of 1 so the currency text has something to show.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The submitted amount read from the debtor lookup record.
            Debtor_DDSubmittedAmount = Debtor_DebtorLK?.DDSubmittedAmount
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Debtor_DDSubmittedAmount_Formatted = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", Debtor_DDSubmittedAmount_Formatted) Then Return Debtor_DDSubmittedAmount_Formatted
            ' Formatted as currency in the current culture, not the UI culture used by the dates.
            Return String.Format("{0:c}", Debtor_DDSubmittedAmount)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Debtor_DDSubmittedAmount_Label = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", Debtor_DDSubmittedAmount_Label) Then Return Debtor_DDSubmittedAmount_Label
            ' Caption key "DDSubmittedAmount", with "DDSubmitted Amount" as the English text
            ' argument.
            Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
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
                    ' A submitted amount of 0 hides the field in the flexible detail view; any
                    ' non-zero amount, including a negative one, shows it.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDSubmittedAmount = 0, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "DDSubmittedDate Field"
    ''' <summary>
    ''' A nullable date recording the submission.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As DateTime?
        Get
            ' Fixed sample date for the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or has no date.
            Debtor_DDSubmittedDate = Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Debtor_DDSubmittedDate_Formatted = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", Debtor_DDSubmittedDate_Formatted) Then Return Debtor_DDSubmittedDate_Formatted
            ' Formatted in the UI culture only when a date is present; otherwise the text stays
            ' empty.
            If Debtor_DDSubmittedDate.HasValue Then Debtor_DDSubmittedDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Debtor_DDSubmittedDate_Label = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", Debtor_DDSubmittedDate_Label) Then Return Debtor_DDSubmittedDate_Label
            ' Caption key "DDSubmittedDate", with "DDSubmitted Date" as the English text argument.
            Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing submission date hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_DDSubmittedDate Is Nothing, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "GiftAidAgreementDate Field"
    ''' <summary>
    ''' A nullable date for the agreement.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As DateTime?
        Get
            ' Fixed sample date for the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or has no date.
            Debtor_GiftAidAgreementDate = Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Debtor_GiftAidAgreementDate_Formatted = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", Debtor_GiftAidAgreementDate_Formatted) Then Return Debtor_GiftAidAgreementDate_Formatted
            ' Same date pattern in the UI culture. No date means an empty string unless the hook
            ' supplied text.
            If Debtor_GiftAidAgreementDate.HasValue Then Debtor_GiftAidAgreementDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Debtor_GiftAidAgreementDate_Label = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", Debtor_GiftAidAgreementDate_Label) Then Return Debtor_GiftAidAgreementDate_Label
            ' Caption key "GiftAidAgreementDate", with "Gift Aid Agreement Date" as the English
            ' text argument.
            Return XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing agreement date hides the field in the flexible detail view.
                    If ViewMode = ViewModeEnum.FlexibleDetailView Then Return If(Debtor_GiftAidAgreementDate Is Nothing, False, True) Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "LastPaymentReminder Field"
    ''' <summary>
    ''' A nullable date for the most recent reminder.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As DateTime?
        Get
            ' Fixed sample date for the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is missing or no reminder date is stored.
            Debtor_LastPaymentReminder = Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Debtor_LastPaymentReminder_Formatted = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", Debtor_LastPaymentReminder_Formatted) Then Return Debtor_LastPaymentReminder_Formatted
            ' Formatted with the same day, abbreviated month and two-digit-year pattern in the UI
            ' culture, and left empty when there is no date.
            If Debtor_LastPaymentReminder.HasValue Then Debtor_LastPaymentReminder_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
        End Get
    End Property
    '
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Debtor_LastPaymentReminder_Label = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", Debtor_LastPaymentReminder_Label) Then Return Debtor_LastPaymentReminder_Label
            ' Caption key "LastPaymentReminder", with "Last Payment Reminder" as the English text
            ' argument.
            Return XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
        End Get
    End Property

#End Region

#End Region

End Class
