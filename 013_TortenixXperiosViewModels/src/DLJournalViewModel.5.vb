' Exposes debtor-record fields to the journal view as read-only bindable properties, where a
' column gets a value getter plus companion label, visibility and, for codes, dates and amounts,
' display-text getters. Every value getter reads through Debtor_DebtorLK with null-conditional
' access, so a missing debtor gives Nothing for strings and dates and zero for amounts, while
' design mode returns fixed sample values instead. The label, display-text and visibility getters
' ask a user-code hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and
' use built-in behaviour only when the hook declines. The visibility fallback reads the inherited
' ViewMode: in Details mode an empty value hides its field, in other modes it shows. No getter
' keeps state, so each read re-evaluates the debtor lookup and the hooks.
#Region "Imports"

Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "tblDebtor Fields"

#Region "DebtAllowanceDate"

    ''' <summary>
    ''' Resolves visibility in tiers: a Hide or Show verdict from UserCodeCheckVisibility wins
    ''' outright, and only a Notspecified verdict falls through to the view-mode rule. For this date
    ''' the emptiness test is HasValue, so in Details mode a missing debtor or a null date hides the
    ''' field, while user code returning Show keeps it visible even when empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        If Debtor_DebtAllowanceDate.HasValue = False Then Return False Else Return True
                    Else
                        ' In any mode other than Details the field is shown whether or not the
                        ' date has a value.
                        Return True
                    End If
                ' An enumeration value outside the three handled ones hides the field, so an
                ' unexpected verdict fails towards hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtAllowanceNotes"

    ''' <summary>
    ''' Tags the property with its source table, column and a MaxLength of 4000; the getter itself
    ''' does not check or trim length.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            ' In design mode a fixed placeholder string is returned and Debtor_DebtorLK is never
            ' read, giving the designer non-empty sample text.
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' Null-conditional access returns Nothing when Debtor_DebtorLK is Nothing, so bound
            ' consumers must tolerate a null string here.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim imp As String = ""
            ' imp is handed to the hook, which returns True when user code has supplied its own
            ' label text in imp; only a False result falls back to the language lookup, whose
            ' second argument is the English default.
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            ' Whichever source won, the label is returned as-is without trimming or caching, so a
            ' later change in user code or language shows on the next read.
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to "", so this single
                        ' comparison hides the field in Details mode for a blank note and for a
                        ' missing debtor alike.
                        If Debtor_DebtAllowanceNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "InstallmentOption"

    ''' <summary>
    ''' MaxLength 1 fits the single-letter codes that the _Formatted getter below decodes.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption() As String
        Get
            ' Design mode returns "A", one of the codes the formatted getter knows, so the
            ' designer shows decoded text instead of a placeholder.
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim imp As String = ""
            ' User code may supply the display text through imp; when it declines, the stored
            ' one-letter code is translated below.
            If UserGetFormattedValue("Debtor_InstallmentOption", imp) = False Then
                ' A missing debtor or a null code returns empty text straight away.
                If Debtor_InstallmentOption Is Nothing Then Return ""
                ' Known codes map to fixed English phrases that do not pass through
                ' XperiosLanguage; for example "I" gives "On Invoice" and "A" gives "On
                ' Application Or Offer".
                Select Case Debtor_InstallmentOption
                    Case "A"
                        Return "On Application Or Offer"
                    Case "I"
                        Return "On Invoice"
                End Select
                ' Any other code, including "", displays as empty text rather than the raw stored
                ' letter, so adding a new code needs a new Case here to show anything.
                Return ""
            End If
            ' Reached only when user code supplied the text; that text is returned unchanged, even
            ' if empty.
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' In Details mode the field hides when the stored code is Nothing or "",
                        ' regardless of whether the code is one the formatted getter recognises.
                        If Debtor_InstallmentOption = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual option choice uses its own user-code key and has no
    ''' Details-mode emptiness test: unless user code answers Hide or an unhandled value, the choice
    ''' is shown in every view mode.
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

    ''' <summary>
    ''' Follows the same rule as the other option choice but under a separate key, so user code can
    ''' hide each choice independently of the other and of the whole field.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible() As Boolean
        Get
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

#End Region

#Region "DDSortCode"

    ''' <summary>
    ''' MaxLength 8 is declared for this column; the getter returns the stored text without any
    ''' formatting or validation.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            ' Returns Nothing when the debtor lookup is absent; no display-text getter exists for
            ' this value, so views bind the raw string.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Same tiered rule as the other text fields: in Details mode a Nothing or
                        ' "" sort code hides the field unless user code forces Show.
                        If Debtor_DDSortCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDAccountNo"

    ''' <summary>
    ''' Shares the 8-character MaxLength of the sort code column.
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
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' In Details mode the account number hides when Nothing or ""; in other
                        ' modes it shows even when empty.
                        If Debtor_DDAccountNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDAccountName"

    ''' <summary>
    ''' MaxLength of 60 characters for this column.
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
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Hidden in Details mode when the name is Nothing or "", through the same
                        ' VB string comparison used by the other text fields.
                        If Debtor_DDAccountName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDAmount"

    ''' <summary>
    ''' No MaxLength is given for this decimal column.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            ' Design mode returns 1, which is non-zero, so the Details-mode visibility test keeps
            ' the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If coalesces a missing debtor or a null amount to 0D, so the property never returns
            ' Nothing and a zero amount cannot be told apart from an absent one.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", imp) = False Then
                ' No format provider is passed, so {0:c} uses the current culture's currency
                ' settings, unlike the date getters which pass CurrentUICulture; for example
                ' 1234.5 renders as £1,234.50 under en-GB, and a missing debtor renders as £0.00
                ' rather than empty text.
                imp = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Because of the 0D coalescing, Details mode hides both a zero amount and
                        ' a missing debtor, while any non-zero amount, negative included, stays
                        ' visible.
                        If Debtor_DDAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDRef"

    ''' <summary>
    ''' MaxLength of 50 characters for this column.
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
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDRef", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' A Nothing or "" reference hides the field in Details mode; user code can
                        ' override either way.
                        If Debtor_DDRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDStartDate"

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            ' CDate parses the placeholder text with the current culture; this line only runs in
            ' design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nullable result: Nothing when either the debtor or its start date is absent.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim imp As String = ""
            ' When user code declines and the date is null, imp stays "", so an absent date
            ' displays as empty text rather than a default date.
            If UserGetFormattedValue("Debtor_DDStartDate", imp) = False Then
                If Debtor_DDStartDate.HasValue Then
                    ' CurrentUICulture supplies the month abbreviation, so it follows the UI
                    ' language; the pattern yields a two-digit day, abbreviated month and
                    ' two-digit year joined by hyphens.
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' In Details mode the field hides when the start date has no value, which
                        ' includes the missing-debtor case.
                        If Debtor_DDStartDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDNextPaymentDate"

    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the debtor or its next payment date is absent; the design-mode branch
            ' above never returns Nothing.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", imp) = False Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    ' Same short day-month-year pattern under CurrentUICulture as the other date
                    ' fields, so all journal dates display consistently.
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Hidden in Details mode only when the date is absent; any stored date
                        ' shows, whatever its value.
                        If Debtor_DDNextPaymentDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDSubmittedAmount"

    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A null submitted amount or missing debtor becomes 0D, so the formatted and
            ' visibility getters below never see Nothing.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted() As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", imp) = False Then
                ' Currency text follows the current culture; a zero or missing amount still
                ' produces a formatted zero rather than empty text.
                imp = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Zero and absent both hide the field in Details mode because of the
                        ' coalescing in the value getter.
                        If Debtor_DDSubmittedAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDSubmittedDate"

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the debtor or its submitted date is absent.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", imp) = False Then
                ' A null date leaves imp empty; only a date with a value is formatted.
                If Debtor_DDSubmittedDate.HasValue Then
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return imp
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
                    If ViewMode = ViewModeEnum.Details Then
                        ' Details mode hides the field when no submitted date is stored; other
                        ' modes always show it unless user code answers Hide.
                        If Debtor_DDSubmittedDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "GiftAidAgreementDate"

    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the debtor or its agreement date is absent; design mode returns the
            ' placeholder instead.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", imp) = False Then
                ' Formats only when a date is present, using the same culture-aware pattern as the
                ' other dates.
                If Debtor_GiftAidAgreementDate.HasValue Then
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Absent agreement date hides the field in Details mode, while user code
                        ' returning Show overrides this.
                        If Debtor_GiftAidAgreementDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LastPaymentReminder"

    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the debtor or its reminder date is absent.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", imp) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' User-supplied text takes priority; otherwise the reminder date is formatted
                    ' with CurrentUICulture, or left empty when absent.
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Details mode hides the field when no reminder date is stored.
                        If Debtor_LastPaymentReminder.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OutstandingBalance"

    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Missing debtor or null balance becomes 0D, so a debtor with no balance data reads as
            ' a zero balance.
            Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted() As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", imp) = False Then
                ' Current-culture currency text; a negative balance is rendered with the culture's
                ' negative currency pattern.
                imp = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Details mode hides a zero or missing balance; any non-zero balance,
                        ' positive or negative, is shown.
                        If Debtor_OutstandingBalance = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ScheduledPayments"

    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Null or missing values coalesce to 0D, as with the other amount fields.
            Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted() As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", imp) = False Then
                ' Current-culture currency text used only when user code does not supply its own.
                imp = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_ScheduledPayments", imp) = False Then
                imp = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' A zero or missing scheduled amount hides the field in Details mode.
                        If Debtor_ScheduledPayments = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LastInvoiceDate"

    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the debtor or its last invoice date is absent.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim imp As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", imp) = False Then
                ' An absent invoice date leaves the display text empty; a present one uses the
                ' short day-month-year pattern under CurrentUICulture.
                If Debtor_LastInvoiceDate.HasValue Then
                    imp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return imp
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label() As String
        Get
            Dim imp As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", imp) = False Then
                ' Falls back to the language lookup with an English default only when user code
                ' supplies no label.
                imp = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return imp
        End Get
    End Property


#End Region

#End Region

End Class
