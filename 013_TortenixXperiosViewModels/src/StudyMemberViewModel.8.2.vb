Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel


#Region "Fields"
    ''' <summary>
    ''' Visibility comes from user code in three states. "no" hides the field and "yes" shows it.
    ''' "def" falls back to the rule below, and any other result hides the field. The key is a
    ''' literal string, so keep it in step if the property is renamed.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DebtAllowanceDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    ' Under "def", only VIEW mode hides an unset date. Every other mode shows the
                    ' field, even when it is empty.
                    If (Me.ViewMode = ViewModeEnum.VIEW) Then
                        If (Not Debtor_DebtAllowanceDate.HasValue) Then
                            Return (False)
                        Else
                            Return (True)
                        End If
                    Else
                        Return (True)
                    End If
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to tblDebtor.DebtAllowanceNotes, up to 4000 characters. In design mode a placeholder
    ''' is returned, so the designer can render the field without a loaded debtor.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DebtAllowanceNotes",
    MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DebtAllowanceNotes Value)")
            Else
                ' When no debtor is linked, the null-conditional gives Nothing instead of
                ' throwing.
                Return (Me.Debtor_DebtorLK?.DebtAllowanceNotes)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins. The translated string, with its English fallback, is used
            ' only when UserGetLabelDsc returns False.
            If (Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", result)) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DebtAllowanceNotes"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' VB string equality treats Nothing as equal to "". A missing debtor
                            ' and empty notes therefore both hide the field in VIEW mode.
                            If (Me.Debtor_DebtAllowanceNotes = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        ' EDIT and any other mode always show the field, so an empty value can
                        ' still be entered.
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code, so MaxLength is 1. The formatted property knows only A, I, M and T.
    ''' Design mode shows "A" so that a description appears.
    ''' </summary>
    <VSEditor("tblDebtor",
    "InstallmentOption",
    MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("A")
            Else
                Return (Me.Debtor_DebtorLK?.InstallmentOption)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value takes precedence. Otherwise the code is mapped to a
            ' fixed English description that is not passed through XperiosLanguage.
            If (Not UserGetFormattedValue("Debtor_InstallmentOption", result)) Then
                ' Nothing, from a missing debtor or an unset code, gives an empty string.
                If (Me.Debtor_InstallmentOption Is Nothing) Then
                    Return ("")
                Else
                    Select Case (Me.Debtor_InstallmentOption)
                        Case "A"
                            Return "On Application Or Offer"
                        Case "I"
                            Return "On Invoice"
                        Case "M"
                            Return "Monthly Installments"
                        Case "T"
                            Return "Termly Installments"
                        ' Any other code shows as blank instead of the raw letter. With the
                        ' default binary comparison this includes lower-case "a", "i", "m" and
                        ' "t".
                        Case Else
                            Return "" 'Unknown !!!!
                    End Select
                End If
            End If
            ' Reached only when UserGetFormattedValue returned True, so result holds the user's
            ' value.
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_InstallmentOption", result)) Then
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' Nothing or "" hides the field in VIEW mode. An unrecognised code
                            ' such as "X" still shows it, with a blank formatted value beside it.
                            If (Me.Debtor_InstallmentOption = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The four option-specific flags ignore ViewMode and the stored code. Under "def" each option
    ''' is always shown. Only "no", or an unrecognised result, hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            ' The key is the base field key plus the option suffix. It is a literal, so it must
            ' change together with any rename.
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Up to 8 characters. That fits six digits either bare or with separators, as in 12-34-56.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDSortCode",
    MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DDSortCode Value)")
            Else
                Return (Me.Debtor_DebtorLK?.DDSortCode)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDSortCode", result)) Then
                result = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDSortCode"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' As for the notes, Nothing and "" both count as empty here.
                            If (Me.Debtor_DDSortCode = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Up to 8 characters. In VIEW mode the field is hidden when empty or when no debtor is linked.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDAccountNo",
    MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DDAccountNo Value)")
            Else
                Return (Me.Debtor_DebtorLK?.DDAccountNo)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDAccountNo", result)) Then
                result = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDAccountNo"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Me.Debtor_DDAccountNo = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Up to 60 characters. The same empty-hides-in-VIEW rule applies.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDAccountName",
    MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DDAccountName Value)")
            Else
                Return (Me.Debtor_DebtorLK?.DDAccountName)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDAccountName", result)) Then
                result = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDAccountName"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Me.Debtor_DDAccountName = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable amount. With no debtor or a null column it becomes 0D, so a missing amount
    ''' cannot be told apart from a stored zero. Design mode shows 1.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (1)
            Else
                Return (If(Me.Debtor_DebtorLK?.DDAmount, 0D))
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_DDAmount", result)) Then
                ' "{0:c}" without a provider uses the thread's CurrentCulture, while the date
                ' fields use CurrentUICulture. For example, 1234.5 under en-GB gives "£1,234.50".
                Return String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDAmount", result)) Then
                result = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDAmount"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' In VIEW mode a zero amount is hidden, whether the debtor is missing
                            ' or the stored amount really is zero.
                            If (Me.Debtor_DDAmount = 0) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Up to 50 characters. Empty or Nothing hides the field in VIEW mode.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDRef",
    MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DDRef Value)")
            Else
                Return (Me.Debtor_DebtorLK?.DDRef)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDRef", result)) Then
                result = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDRef"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Me.Debtor_DDRef = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Nothing means unset, or no debtor. Design mode returns 1 Jan 2000.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date? 'DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (CDate("01-Jan-2000"))
            Else
                Return (Me.Debtor_DebtorLK?.DDStartDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_DDStartDate", result)) Then
                ' Only a date with a value is formatted. Otherwise result, which starts empty, is
                ' returned.
                If (Me.Debtor_DDStartDate.HasValue) Then
                    ' "dd-MMM-yy" uses the UI culture's abbreviated month names and a two-digit
                    ' year. For example, 1 Jan 2000 becomes "01-Jan-00" under an English culture,
                    ' and the century is lost.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
                End If
            End If
            ' Returns the user's formatted value if UserGetFormattedValue succeeded. Otherwise it
            ' returns the initial empty string when the date is unset.
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDStartDate", result)) Then
                result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDStartDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' Unlike the amounts, dates are hidden in VIEW mode only when unset. A
                            ' date with a value is always shown.
                            If (Not Me.Debtor_DDStartDate.HasValue) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as DDStartDate: Nothing when unset or when there is no debtor.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date? 'DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (CDate("01-Jan-2000"))
            Else
                Return (Me.Debtor_DebtorLK?.DDNextPaymentDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_DDNextPaymentDate", result)) Then
                If (Me.Debtor_DDNextPaymentDate.HasValue) Then
                    ' Same culture and two-digit-year format as the other dates.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDNextPaymentDate", result)) Then
                result = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDNextPaymentDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Not Me.Debtor_DDNextPaymentDate.HasValue) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like DDAmount, Nothing becomes 0D, so a submitted amount of zero is hidden in VIEW mode.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (1)
            Else
                Return (If(Me.Debtor_DebtorLK?.DDSubmittedAmount, 0D))
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_DDSubmittedAmount", result)) Then
                ' Uses CurrentCulture for the currency symbol and separators, not the UI culture.
                Return String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDSubmittedAmount", result)) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDSubmittedAmount"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Me.Debtor_DDSubmittedAmount = 0) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, with design-mode placeholder 1 Jan 2000.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date? 'DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (CDate("01-Jan-2000"))
            Else
                Return (Me.Debtor_DebtorLK?.DDSubmittedDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_DDSubmittedDate", result)) Then
                If (Me.Debtor_DDSubmittedDate.HasValue) Then
                    ' Same "dd-MMM-yy" format under CurrentUICulture.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_DDSubmittedDate", result)) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DDSubmittedDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Not Me.Debtor_DDSubmittedDate.HasValue) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gift aid agreement date. Nothing means no agreement is recorded or no debtor is linked.
    ''' </summary>
    <VSEditor("tblDebtor",
    "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date? 'DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (CDate("01-Jan-2000"))
            Else
                Return (Me.Debtor_DebtorLK?.GiftAidAgreementDate)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", result)) Then
                If (Me.Debtor_GiftAidAgreementDate.HasValue) Then
                    ' Same "dd-MMM-yy" format under CurrentUICulture.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", result)) Then
                result = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_GiftAidAgreementDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            If (Not Me.Debtor_GiftAidAgreementDate.HasValue) Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of the last payment reminder. Nothing when none is recorded or no debtor is linked.
    ''' </summary>
    <VSEditor("tblDebtor",
    "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date? 'DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return (CDate("01-Jan-2000"))
            Else
                Return (Me.Debtor_DebtorLK?.LastPaymentReminder)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("Debtor_LastPaymentReminder", result)) Then
                If (Me.Debtor_LastPaymentReminder.HasValue) Then
                    ' Same "dd-MMM-yy" format under CurrentUICulture. An unset date yields an
                    ' empty string unless a user value was supplied.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_LastPaymentReminder", result)) Then
                result = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return (result)
        End Get
    End Property

#End Region

End Class
