' Exposes read-only debtor and contact fields to a bound view, all taken from the object returned
' by Debtor_DebtorLK. Each field comes as a set of properties: the raw value, sometimes a
' formatted string, a caption and a visibility flag. Every getter first asks a user-level hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and falls back to built-in
' formatting, a language-table lookup or a view-mode rule only when the hook gives no answer.
' Nothing is cached, so each read recomputes from the current debtor record, and design mode swaps
' in fixed placeholder values.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel
    ''' <summary>
    ''' The attribute arguments pair this property with "tblDebtor" and "DDNextPaymentDate". The
    ''' getter returns a nullable date, so a missing debtor or an unset date both come back as
    ''' Nothing rather than a default date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate() As DateTime?
        Get
            ' In the designer no record is loaded, so a fixed date stands in and bound controls
            ' have something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional call makes the whole expression Nothing when Debtor_DebtorLK is
            ' Nothing, instead of throwing.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    ''' <summary>
    ''' Produces the display text for the date; an empty string means nothing should be shown.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim val As String = ""
            ' The hook fills val by reference and returns True when user code supplies its own
            ' text. In that case the built-in formatting below is skipped and val is returned as
            ' the hook left it.
            If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", val) Then
                ' Without a value, val keeps its initial "" so the bound control shows blank
                ' rather than a default date.
                If Me.Debtor_DDNextPaymentDate.HasValue Then
                    ' The boxed nullable carries its DateTime, so the "dd-MMM-yy" pattern applies
                    ' and the month abbreviation follows the UI culture. For example, 1 January
                    ' 2000 under an English UI culture becomes "01-Jan-00".
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Caption text for the field, overridable per field name through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
        Get
            Dim val As String = ""
            ' The hook returns True after writing a custom caption into val. Otherwise the
            ' language table is queried by key, and the second argument is the text used when no
            ' translation is found.
            If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", val) Then
                Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the field's control is shown. An explicit user-code answer wins; with no
    ''' answer, empty values are hidden in view-only mode and shown in every other mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                ' Hide and Show are explicit user-code decisions and bypass the view-mode rule
                ' entirely.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No user decision, so visibility depends on the view mode and on whether there is
                ' a date to show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A read-only screen hides a blank date; in an editable mode the field
                            ' stays visible so a value can be seen or entered.
                            If Me.Debtor_DDNextPaymentDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                ' Any enum value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Amount field paired with "tblDebtor" / "DDSubmittedAmount". It is typed Decimal rather than
    ''' nullable, so the view cannot tell "no amount" from zero.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
        Get
            ' A designer placeholder of 1 keeps a non-zero amount visible in view-only layouts at
            ' design time.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.DDSubmittedAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", val) Then
                ' No provider is passed, so "{0:c}" uses the thread's current culture for the
                ' symbol and separators, not the UI culture the date fields use. For example,
                ' 1250.5 under en-GB gives "£1,250.50".
                val = String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", val) Then
                Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the date fields, but emptiness here means the amount equals zero.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A genuine zero amount is treated as empty and hidden on read-only
                            ' screens.
                            If Me.Debtor_DDSubmittedAmount = 0 Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date paired with "tblDebtor" / "DDSubmittedDate", read from the same debtor record
    ''' as the other fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim val As String = ""
            ' A custom string from the hook replaces the default date formatting.
            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", val) Then
                If Me.Debtor_DDSubmittedDate.HasValue Then
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", val) Then
                Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' In view-only mode, a Nothing submitted date hides the field unless user code has already
    ''' chosen Show.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Debtor_DDSubmittedDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date paired with "tblDebtor" / "GiftAidAgreementDate"; Nothing when either the
    ''' debtor record or the date is absent.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", val) Then
                If Me.Debtor_GiftAidAgreementDate.HasValue Then
                    ' Uses the same "dd-MMM-yy" pattern and UI culture as the other dates, so
                    ' every date on the screen renders consistently.
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", val) Then
                ' The default English caption is returned only when the language table has no
                ' entry under "GiftAidAgreementDate".
                Return XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show from user code keeps the field visible even when the date is empty in
    ''' view-only mode.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Debtor_GiftAidAgreementDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date paired with "tblDebtor" / "LastPaymentReminder".
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", val) Then
                ' HasValue guards the format call, so an unset reminder date yields "" rather than
                ' a formatted default.
                If Me.Debtor_LastPaymentReminder.HasValue Then
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", val) Then
                Return XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return val
        End Get
    End Property
    ''' <summary>
    ''' Hidden on read-only screens when no reminder date exists; visible in other modes regardless.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Debtor_LastPaymentReminder Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Balance paired with "tblDebtor" / "OutstandingBalance". As a plain Decimal it reads as
    ''' zero-based, and the zero check below drives visibility.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.OutstandingBalance
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_OutstandingBalance", val) Then
                ' Currency text comes from the current culture. A negative balance is rendered
                ' using that culture's negative-currency pattern.
                val = String.Format("{0:c}", Me.Debtor_OutstandingBalance)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_OutstandingBalance", val) Then
                Return XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return val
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
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A balance of exactly 0D is hidden in view-only mode; any non-zero
                            ' amount, positive or negative, stays visible.
                            If Me.Debtor_OutstandingBalance = 0D Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Amount paired with "tblDebtor" / "ScheduledPayments", formatted and hidden by the same rules
    ''' as the other Decimal fields.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", val) Then
                ' Formatted as currency with the current culture, unless the user hook supplied
                ' its own text.
                val = String.Format("{0:c}", Me.Debtor_ScheduledPayments)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", val) Then
                Return XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return val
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
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Zero scheduled payments hide the field on read-only screens.
                            If Me.Debtor_ScheduledPayments = 0D Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date paired with "tblDebtor" / "LastInvoiceDate".
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", val) Then
                If Me.Debtor_LastInvoiceDate.HasValue Then
                    ' Uses the UI culture for the month abbreviation and the fixed two-digit year;
                    ' a date of 15 March 2024 shows as "15-Mar-24" under English.
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", val) Then
                Return XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' View-only screens drop the field when there is no last invoice date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Debtor_LastInvoiceDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date paired with "tblDebtor" / "LastPaymentDate".
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", val) Then
                If Me.Debtor_LastPaymentDate.HasValue Then
                    ' Same pattern as the other dates; the empty case leaves val as "".
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", val) Then
                Return XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' A missing last payment date hides the control only in view-only mode and only when user code
    ''' has expressed no preference.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Debtor_LastPaymentDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1 marks this as a single-character status code; the designer shows "E", which the
    ''' formatted property maps to a readable text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "E"
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    ''' <summary>
    ''' Translates the stored status code into display text. Unlike the captions, these texts are
    ''' fixed English strings and are not looked up in the language table.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim val As String = ""
            ' When the hook supplies text, the Select below is skipped and the hook's val is what
            ' reaches the final Return.
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", val) Then
                ' A Nothing code returns "" at once, so the Select never compares a null string.
                If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                    Return ""
                End If
                ' Comparison is exact and case-sensitive under the default text comparison, so "s"
                ' does not match "S". For example, "P" yields "Pending".
                Select Case Me.Debtor_LastCardPaymentStatus
                    Case "E"
                        Return "Card Expired"
                    Case "F"
                        Return "Failed"
                    Case "P"
                        Return "Pending"
                    Case "S"
                        Return "Successful"
                    Case "X"
                        Return "Error In Process"
                    ' Codes outside E, F, P, S and X return "", showing nothing rather than the
                    ' raw code.
                    Case Else
                        Return ""
                End Select
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", val) Then
                Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the status field itself, based on the stored code rather than the formatted
    ''' text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' In VB a Nothing string equals "", so both a missing debtor and an
                            ' empty code hide the field on read-only screens.
                            If Me.Debtor_LastCardPaymentStatus = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-status visibility flag keyed "Debtor_LastCardPaymentStatus_CardExpired". It has no
    ''' view-mode or value test, so it is visible unless user code returns Hide or an unlisted enum
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision, the option is always shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for the "F" / "Failed" status; follows the same user-code-only rule as the Card Expired
    ''' flag.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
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
    ''' Flag for the "P" / "Pending" status, shown by default and hidden only by user code.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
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
    ''' Flag for the "S" / "Successful" status; user code alone can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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
    ''' Flag for the "X" / "Error In Process" status. Its key drops the spaces from the display
    ''' text, matching the property name.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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
    ''' Text field paired with "tblContact" / "ContactName" but read from the same Debtor_DebtorLK
    ''' object as the tblDebtor fields. MaxLength:=100 is carried on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName() As String
        Get
            ' The designer shows a bracketed placeholder so the bound text box is visibly
            ' populated.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", val) Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return val
        End Get
    End Property
    ''' <summary>
    ''' There is no formatted variant here; visibility depends on the raw name string.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Null or empty names both hide the field in view-only mode.
                            If Me.Debtor_ContactName = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean paired with "tblContact" / "Individual". The design-time value is False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", val) Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so the view-only rule hides nothing here.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' View-only mode adds no condition for this field, so with no user
                        ' decision it falls through to True in every mode.
                        Case ViewModeEnum.ViewOnly
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer paired with "tblContact" / "ContactCategory"; the designer gets 1 so the field is
    ''' non-zero.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", val) Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A category of 0 counts as unset and is hidden on read-only screens.
                            If Me.Debtor_ContactCategory = 0 Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text field paired with "tblContact" / "Title", with MaxLength:=10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_Title", val) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' An empty or Nothing title hides the field in view-only mode.
                            If Me.Debtor_Title = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text field paired with "tblContact" / "FirstName", with MaxLength:=30. It follows the same
    ''' label and visibility pattern as the other contact text fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", val) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Null and empty first names are treated alike because of VB string
                            ' equality, and both hide the field on read-only screens.
                            If Me.Debtor_FirstName = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
