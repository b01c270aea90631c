' Exposes read-only debtor fields of a service request for display. Each value is read through the
' Debtor_DebtorLK lookup view model, yields an empty value when no debtor is attached, and yields
' a fixed sample in design mode. Around each value sit companion properties: _Formatted turns it
' into display text, _Label gives its caption and _Visible decides whether it is shown. Each
' companion first asks a user hook keyed by the property's name (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility) and only falls back to built-in behavior when the hook
' returns False or Notspecified. Nothing is stored here, so every getter recomputes from the
' current debtor on each read.
Imports System.Threading
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core

Partial Public Class ServiceRequestViewModel


#Region " Data Members "

    ''' <summary>
    ''' Display text for the gift aid agreement date. A user hook may supply the text; otherwise the
    ''' date is formatted, and an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            ' Starts as an empty string, so a missing date reaches the binding as "" rather than
            ' Nothing.
            Dim mReturnString As String = ""
            ' A True result means the hook has taken over, and whatever mReturnString holds after
            ' the call is returned as is, even if empty. Only False falls through to the built-in
            ' format.
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", mReturnString) = False Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' dd-MMM-yy gives a two-digit day, the month abbreviation and a two-digit
                    ' year. The month name comes from the UI culture, so the same date reads
                    ' differently under different UI languages. The HasValue check above means the
                    ' nullable is boxed as its underlying Date here.
                    mReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return mReturnString
        End Get
    End Property

    ''' <summary>
    ''' Caption for the gift aid date. The hook's wording wins when it returns True. Otherwise the
    ''' language lookup uses the key "GiftAidAgreementDate", which drops the Debtor_ prefix, and
    ''' passes the English wording as its second argument.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return mReturnString
        End Get
    End Property

    ''' <summary>
    ''' Visibility decision table. Hide gives False and Show gives True, both regardless of the
    ''' value. Notspecified applies the default rule, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            ' The hook is keyed by the value property's own name, so renaming the property without
            ' renaming this key silently detaches any configured rule.
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default rule: in Normal view mode an absent date hides the field. Every
                    ' other view mode shows it whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Debtor_GiftAidAgreementDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Enum values outside the three handled above fall here and hide the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Date of the debtor's last payment reminder, tagged with the tblDebtor LastPaymentReminder
    ''' column.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            ' In design mode the sample string is converted to Date? by Visual Basic's implicit
            ' conversion, and Debtor_DebtorLK is never read.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The lookup is read once into a local, so the null check and the member read use the
            ' same object.
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' With no debtor the result is a Date? without a value, which makes _Formatted return
            ' "" and _Visible return False in Normal mode.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.LastPaymentReminder
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-format scheme as the gift aid date, keyed "Debtor_LastPaymentReminder".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", mReturnString) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' Because the value was confirmed present above, no empty nullable reaches
                    ' String.Format.
                    mReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return mReturnString
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup falls back to the language key "LastPaymentReminder".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' In Normal mode an absent reminder date hides the field; a present one
                        ' shows it.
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

    ''' <summary>
    ''' Debtor's outstanding balance from the tblDebtor OutstandingBalance column; design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' Returning Nothing from a Decimal property yields 0, so a missing debtor cannot be
            ' told apart from a zero balance by callers.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.OutstandingBalance
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the balance. Unlike the date fields there is no empty case: a missing
    ''' debtor still formats as a zero amount.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", mReturnString) = False Then
                ' No format provider is passed, so {0:c} uses the thread's current culture, not
                ' the UI culture used for the dates. For example, 1234.5 becomes 1,234.50 with
                ' that culture's currency symbol under a typical English culture.
                mReturnString = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", mReturnString) = False Then
                ' Caption lookup falls back to the language key "OutstandingBalance".
                mReturnString = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Default rule in Normal mode: exactly zero hides the field, and any other
                        ' amount, negative included, shows it. Trace: no debtor gives 0 from the
                        ' getter, so the field is hidden.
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

    ''' <summary>
    ''' Debtor's scheduled payments amount from the tblDebtor ScheduledPayments column; design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' As with the balance, Nothing becomes 0 for a Decimal.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", mReturnString) = False Then
                ' Currency formatting under the current culture, as for the balance; zero still
                ' produces a formatted amount here.
                mReturnString = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_ScheduledPayments", mReturnString) = False Then
                ' Caption lookup falls back to the language key "ScheduledPayments".
                mReturnString = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A zero amount, including the 0 produced when no debtor is attached,
                        ' hides the field in Normal mode.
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

    ''' <summary>
    ''' Date of the debtor's last invoice from the tblDebtor LastInvoiceDate column; the design-mode
    ''' sample string is converted implicitly to Date?.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a Date? without a value.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", mReturnString) = False Then
                If Debtor_LastInvoiceDate.HasValue Then
                    ' Same dd-MMM-yy pattern under the UI culture as the other debtor dates.
                    mReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", mReturnString) = False Then
                ' Caption lookup falls back to the language key "LastInvoiceDate".
                mReturnString = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An absent invoice date hides the field in Normal mode.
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

    ''' <summary>
    ''' Date of the debtor's last payment from the tblDebtor LastPaymentDate column; the design-mode
    ''' sample is converted implicitly.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives an empty Date?, which the companions treat as "nothing to show".
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", mReturnString) = False Then
                If Debtor_LastPaymentDate.HasValue Then
                    ' Formatted only when a value is present; otherwise the empty starting string
                    ' is returned.
                    mReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentDate", mReturnString) = False Then
                ' Caption lookup falls back to the language key "LastPaymentDate".
                mReturnString = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An absent payment date hides the field in Normal mode.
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
    ''' One-character status code of the last card payment, with a maximum length of 1. Design mode
    ''' returns "E", which _Formatted renders as Card Expired.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "E"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' For a String property Nothing stays a null reference. The companions below treat it
            ' like an empty code.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.LastCardPaymentStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into fixed English text. Unlike the captions, these texts do not go
    ''' through the language lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim mReturnString As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", mReturnString) = False Then
                ' A null code gives an empty string instead of reaching the Select Case.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    mReturnString = ""
                Else
                    ' Each known code maps to one text. For example, "P" gives Pending and "X"
                    ' gives Error In Process. Any other code, including an empty one, falls to
                    ' Case Else and gives an empty string.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E" : mReturnString = "Card Expired"
                        Case "F" : mReturnString = "Failed"
                        Case "P" : mReturnString = "Pending"
                        Case "S" : mReturnString = "Successful"
                        Case "X" : mReturnString = "Error In Process"
                        Case Else : mReturnString = ""
                    End Select
                End If
            End If
            Return mReturnString
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup falls back to the language key "LastCardPaymentStatus".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Visual Basic's string = treats Nothing as equal to "", so both a null
                        ' and an empty code hide the field in Normal mode. An unrecognised code is
                        ' not empty, so it shows the field even though _Formatted is blank for it.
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
    ''' Visibility for the Card Expired choice. The current status is not consulted: only a hook
    ''' result of Hide, or an unhandled enum value, hides it. Notspecified shows it in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            ' The key extends the field name with the choice name, so each choice can be
            ' configured separately.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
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
    ''' Visibility for the Failed choice follows the same rule: shown unless the hook returns Hide
    ''' or an unhandled value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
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
    ''' Visibility for the Pending choice, also independent of the debtor's actual status.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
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
    ''' Visibility for the Successful choice, keyed "Debtor_LastCardPaymentStatus_Successful".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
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
    ''' Visibility for the Error In Process choice. The key uses the joined form ErrorInProcess,
    ''' matching the property name rather than the display text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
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
    ''' Contact name of the debtor, tagged with the tblContact ContactName column and a length limit
    ''' of 100. Design mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null name, which the visibility rule treats as empty.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup falls back to the language key "ContactName".
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_ContactName", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty name hides the field in Normal mode, because = equates
                        ' Nothing with "".
                        If Debtor_ContactName = "" Then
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
    ''' Whether the debtor is an individual, from the tblContact Individual column; design mode
    ''' returns False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' Nothing converts to False for a Boolean, so a missing debtor reads as not an
            ' individual.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.Individual
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_Individual", mReturnString) = False Then
                ' Caption lookup falls back to the language key "Individual".
                mReturnString = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so under Notspecified the field is
                    ' always shown. A False value never hides it, unlike the empty-value rule used
                    ' by the other fields.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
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
    ''' Contact category number from the tblContact ContactCategory column; design mode returns 1.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' Nothing converts to 0 for an Integer, so a missing debtor reads as category 0.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", mReturnString) = False Then
                ' Caption lookup falls back to the language key "ContactCategory".
                mReturnString = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing an Integer with Nothing compares it with 0, so category 0, and
                        ' the 0 produced when no debtor is attached, hides the field in Normal
                        ' mode.
                        If Debtor_ContactCategory = Nothing Then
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
    ''' Debtor's title, tagged with the tblContact Title column and a length limit of 10; design
    ''' mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null title.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_Title", mReturnString) = False Then
                ' Caption lookup falls back to the language key "Title".
                mReturnString = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty title hides the field in Normal mode.
                        If Debtor_Title = "" Then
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
    ''' Debtor's first name, tagged with the tblContact FirstName column and a length limit of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null first name.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_FirstName", mReturnString) = False Then
                ' Caption lookup falls back to the language key "FirstName".
                mReturnString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty first name hides the field in Normal mode.
                        If Debtor_FirstName = "" Then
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
    ''' Debtor's last name, tagged with the tblContact LastName column and a length limit of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null last name.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_LastName", mReturnString) = False Then
                ' Caption lookup falls back to the language key "LastName".
                mReturnString = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty last name hides the field in Normal mode.
                        If Debtor_LastName = "" Then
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
    ''' First address line, tagged with the tblContact AddressLine1 column and a length limit of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null address line.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty first address line hides the field in Normal mode.
                        If Debtor_AddressLine1 = "" Then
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
    ''' Second address line, tagged with the tblContact AddressLine2 column and a length limit of
    ''' 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null address line.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", mReturnString) = False Then
                ' Caption lookup falls back to the language key "AddressLine2".
                mReturnString = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty second address line hides the field in Normal mode,
                        ' independently of the first line.
                        If Debtor_AddressLine2 = "" Then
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
    ''' Debtor's town, tagged with the tblContact Town column and a length limit of 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null town.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_Town", mReturnString) = False Then
                ' Caption lookup falls back to the language key "Town".
                mReturnString = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return mReturnString
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A null or empty town hides the field in Normal mode.
                        If Debtor_Town = "" Then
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
    ''' Debtor's county, tagged with the tblContact County column and a length limit of 50; design
    ''' mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Dim mDebtor As LKDebtorViewModel = Debtor_DebtorLK
            ' No debtor gives a null county.
            If mDebtor Is Nothing Then Return Nothing
            Return mDebtor.County
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county. The hook's wording wins when it returns True; otherwise the language
    ''' key "County" is used.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim mReturnString As String = ""
            If UserGetLabelDsc("Debtor_County", mReturnString) = False Then
                mReturnString = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return mReturnString
        End Get
    End Property

#End Region
End Class
