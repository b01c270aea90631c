' Read-only display properties that expose fields of a related debtor record, reached through
' Debtor_DebtorLK. Each field comes as a raw value, and most also have a formatted text, a caption
' and a visibility flag. Every raw-value getter returns a fixed placeholder in design mode.
' Otherwise it reads through null-conditional access, so a missing lookup gives Nothing for
' strings and dates and 0 for amounts. The Formatted, Label and Visible getters first ask the
' inherited UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility hooks, and use the
' built-in rule only when the hook declines. Nothing is cached or stored, so every read recomputes
' from the current lookup, ViewMode and culture.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility rule shared by every Visible property in this class. An explicit Hidden or
    ''' Visible verdict from the hook wins outright. Automatic defers to the view mode and the
    ''' field's value. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            ' The key is a plain string that names the property. Renaming the property does not
            ' change the key, so the hook keeps receiving the old name unless both are edited
            ' together.
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Only Details mode hides empty values. Every other view mode returns True, so
                    ' the field is shown even when it is blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to "". A missing value and an
                        ' empty account name therefore both hide the field here.
                        If Debtor_DDAccountName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached for any CheckVisibilityEnum member other than the three above. Such a
                ' value hides the field instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column DDAmount of tblDebtor. The property has no setter, so nothing in
    ''' this getter writes back to the record.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' In design mode the getter returns 1 without touching Debtor_DebtorLK. Because 1 is
            ' not zero, the Automatic rule keeps the field visible in the designer even in Details
            ' mode.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' The null-conditional read yields Nothing when Debtor_DebtorLK is Nothing, and If()
            ' replaces that with 0D. Callers therefore cannot tell a missing debtor from a zero
            ' amount.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            ' lResponse starts empty and is handed to the hook. When the hook returns True, the
            ' getter returns lResponse as that call left it. Only a False result lets the currency
            ' fallback overwrite it.
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_DDAmount", lResponse) = False Then
                ' String.Format without a provider uses the thread's CurrentCulture for the
                ' currency pattern, whereas the date properties pass CurrentUICulture explicitly.
                ' Under an en-GB culture, 12.5 renders as £12.50, and a missing debtor renders as
                ' that culture's zero amount.
                lResponse = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim lResponse = ""
            ' A True result means the hook supplied the caption. A False result falls through to
            ' XperiosLanguage, with the column name as the key and an English caption as the
            ' second argument.
            If Me.UserGetLabelDsc("Debtor_DDAmount", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Zero hides the amount in Details mode, and that includes the 0D
                        ' substituted for a missing debtor. A negative amount such as -5 is not
                        ' zero and stays visible.
                        If Debtor_DDAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=50 lives only in the attribute. This getter neither truncates nor checks the
    ''' length of DDRef.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder is non-empty, so under the Automatic rule the
                ' reference stays visible in the designer.
                Return "(DDRef Value)"
            End If
            ' No empty-string default is applied, so callers receive Nothing when Debtor_DebtorLK
            ' is Nothing. DDRef has no Formatted property in this class, so bindings use this raw
            ' value.
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_DDRef", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Nothing and "" compare equal, so a missing lookup and a blank reference
                        ' both hide the field in Details mode. A reference made only of spaces is
                        ' not equal to "" and stays visible.
                        If Debtor_DDRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The string literal reaches the Date? return type through VB's implicit
                ' conversion. The date properties therefore show a placeholder in design mode
                ' instead of Nothing.
                Return "01-Jan-2000"
            End If
            ' Unlike the amounts, no default is substituted. A missing debtor and a debtor without
            ' this date both yield a Date? with no value.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_DDStartDate", lResponse) = False Then
                ' With no date, lResponse keeps its initial empty string, so the display shows
                ' nothing rather than a formatted minimum date.
                If Debtor_DDStartDate.HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the abbreviated month name and
                    ' a two-digit year. For example, day 5 becomes 05. Using CurrentUICulture
                    ' means the month abbreviation follows the UI language rather than the
                    ' formatting culture.
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_DDStartDate", lResponse) = False Then
                ' The fallback caption is passed exactly as written, with the DD prefix joined to
                ' the next word.
                lResponse = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' For dates, HasValue is the emptiness test. A date without a value hides
                        ' in Details mode, while any set date, even Date.MinValue, is shown.
                        If Debtor_DDStartDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            ' Same null-conditional lookup as the other dates. The next-payment date is Nothing
            ' whenever Debtor_DebtorLK is Nothing.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_DDNextPaymentDate", lResponse) = False Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    ' Formatted only when a value exists. The hook is still consulted first, so it
                    ' can supply text even for an empty date.
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_DDNextPaymentDate", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A debtor with no next-payment date has this row hidden in Details mode,
                        ' but it is shown blank in other modes.
                        If Debtor_DDNextPaymentDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' A missing lookup again becomes 0D. Debtor_DDSubmittedAmount_Formatted then renders
            ' the zero currency string rather than an empty one.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_DDSubmittedAmount", lResponse) = False Then
                ' Currency formatting follows CurrentCulture. A culture change on the thread
                ' alters this text on the next read without any change to the data.
                lResponse = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_DDSubmittedAmount", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Zero hides the submitted amount in Details mode, so a debtor whose
                        ' submission was exactly 0 looks the same as one with no debtor record.
                        If Debtor_DDSubmittedAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_DDSubmittedDate", lResponse) = False Then
                If Debtor_DDSubmittedDate.HasValue Then
                    ' Same date pattern and UI culture as the other dates, so every date in this
                    ' class renders with a consistent shape.
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_DDSubmittedDate", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' The submitted date is hidden in Details mode only when it has no value.
                        ' A set date always shows.
                        If Debtor_DDSubmittedDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            ' The gift aid agreement date follows the same Nothing-propagating lookup as the other
            ' dates.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", lResponse) = False Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' If the hook returns False and there is no date, the result is the empty
                    ' string.
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Debtor_GiftAidAgreementDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            ' The last payment reminder date comes straight from the lookup. There is no
            ' placeholder outside design mode.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentReminder", lResponse) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' The formatted reminder date uses the UI culture, so a change of UI language
                    ' changes the month abbreviation shown.
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentReminder", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Debtor_LastPaymentReminder.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' A missing debtor reports a balance of 0D. With the Automatic rule, that hides the
            ' balance in Details mode.
            Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_OutstandingBalance", lResponse) = False Then
                ' The balance is formatted with the currency pattern whatever its sign. How a
                ' negative value appears depends on the culture's negative currency pattern.
                lResponse = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_OutstandingBalance", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Only exact zero hides the balance. Any non-zero value, including a
                        ' negative one, keeps the row visible in Details mode.
                        If Debtor_OutstandingBalance = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' ScheduledPayments is read as a Decimal amount and, like the other amounts, defaults
            ' to 0D.
            Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_ScheduledPayments", lResponse) = False Then
                lResponse = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_ScheduledPayments", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Zero scheduled payments hides the field in Details mode, but it is shown
                        ' as the zero currency string in other modes.
                        If Debtor_ScheduledPayments = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            ' The last invoice date follows the same lookup and propagates Nothing when there is
            ' no debtor.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_LastInvoiceDate", lResponse) = False Then
                If Debtor_LastInvoiceDate.HasValue Then
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_LastInvoiceDate", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Debtor_LastInvoiceDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            ' The last payment date comes straight from the lookup, with no default.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentDate", lResponse) = False Then
                If Debtor_LastPaymentDate.HasValue Then
                    lResponse = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentDate", lResponse) = False Then
                lResponse = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Debtor_LastPaymentDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes that Debtor_LastCardPaymentStatus_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder is "E", which Debtor_LastCardPaymentStatus_Formatted
                ' renders as Card Expired.
                Return "E"
            End If
            ' Returns Nothing when Debtor_DebtorLK is Nothing. The raw code is passed through
            ' unchanged, without trimming or case folding.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim lResponse = ""
            If Me.UserGetFormattedValue("Debtor_LastCardPaymentStatus", lResponse) = False Then
                ' Select Case on a string uses VB's = comparison, so the Case Nothing arm also
                ' catches "". A missing debtor and an empty status both produce an empty caption.
                Select Case Debtor_LastCardPaymentStatus
                    Case Nothing
                        lResponse = ""
                    ' These captions are literal English strings. Unlike the labels, they are not
                    ' passed through XperiosLanguage.
                    Case "E"
                        lResponse = "Card Expired"
                    Case "F"
                        lResponse = "Failed"
                    Case "P"
                        lResponse = "Pending"
                    Case "S"
                        lResponse = "Successful"
                    Case "X"
                        lResponse = "Error In Process"
                    ' Any code other than E, F, P, S or X lands here and shows as an empty string.
                    ' That includes a longer value.
                    Case Else
                        lResponse = ""
                End Select
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim lResponse = ""
            If Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", lResponse) = False Then
                ' Only the field caption is localised. The status texts produced by
                ' Debtor_LastCardPaymentStatus_Formatted stay as written.
                lResponse = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return lResponse
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' The test uses the raw code, not the formatted text. An unrecognised code
                        ' therefore stays visible in Details mode even though its formatted
                        ' caption is empty.
                        If Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Separate flag keyed "Debtor_LastCardPaymentStatus_CardExpired". It reads neither the status
    ''' code nor ViewMode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Automatic always shows the flag here. Without an override from the hook it
                    ' is True even when the status is not "E" or the debtor is missing; only
                    ' Hidden or an unknown enum value hides it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
