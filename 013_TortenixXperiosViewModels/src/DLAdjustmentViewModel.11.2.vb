' Presents one debtor's balances, payment dates, card payment status and contact details to the
' view as read-only properties, read from Debtor_DebtorLK, with fixed sample values in design
' mode. Most fields follow the same pattern: a raw getter, an optional _Formatted getter built on
' it, and _Label and _Visible getters. The _Formatted, _Label and _Visible getters first ask the
' user lookups (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and fall back to
' built-in defaults only when those give no answer. The _Visible getters also read ViewMode and,
' in List mode, the raw value, so their result depends on both the current view mode and the
' current debtor. No values are cached in this part of the class, so every read recomputes from
' Debtor_DebtorLK and the lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "Debtor Properties"

#Region "Debtor_LastPaymentReminder"
    ''' <summary>
    ''' Every field in this region follows one pattern: a raw value read from Debtor_DebtorLK,
    ''' then _Formatted, _Label and _Visible members. All of them pass the same
    ''' "Debtor_&lt;Field&gt;" key to the User* lookups, so renaming a field means changing that
    ''' key in every member at once.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            ' When UserGetLabelDsc returns True, res is returned as it stands and the language
            ' lookup is skipped, so a True result that leaves res at "" gives an empty label
            ' rather than the default text.
            Dim res As String = ""
            ' A user-defined label takes priority. The language string is used only when
            ' UserGetLabelDsc returns False, and the English text is passed as its default.
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", res) Then
                ' The language key drops the "Debtor_" prefix that the user lookup key carries, so
                ' the same language entry can serve any view model that shows a
                ' LastPaymentReminder field.
                res = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Hidden and Visible come straight from the user setting. Under Automatic, only List mode
    ''' looks at the value, so the same debtor can show the reminder in one view mode and hide it in
    ''' another.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            ' Every _Visible member uses this rule. Hidden and Visible are absolute. Automatic
            ' shows the field in every view mode except List, where an empty value hides it.
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' ViewMode is not set anywhere in these getters. A change of view mode alone
                    ' can flip this result while the debtor data stays the same.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List mode the reminder is hidden only when it is Nothing.
                            If Debtor_LastPaymentReminder Is Nothing Then
                                Return False
                            Else
                                ' Any non-Nothing reminder value counts as present here, whatever
                                ' it holds.
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any visibility value other than the three handled above hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_OutstandingBalance"
    ''' <summary>
    ''' The attribute points at the OutstandingBalance column of tblDebtor. The contact fields
    ''' further down point at tblContact, yet every getter in the class reads the same
    ''' Debtor_DebtorLK object.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' Design mode returns a fixed sample, so the designer can render the field without
            ' a loaded debtor.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The value is read again from Debtor_DebtorLK on each call, so the _Formatted and
            ' _Visible members below always see the debtor that is current when they run.
            Return Debtor_DebtorLK?.OutstandingBalance
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            ' If UserGetFormattedValue returns True, the currency fallback never runs and res is
            ' returned as the lookup left it.
            Dim res As String = ""
            ' A user format takes priority. Otherwise "c" formats as currency in the thread's
            ' current culture. For example, 1234.5 gives "£1,234.50" under en-GB and
            ' "$1,234.50" under en-US. With no provider passed, String.Format uses
            ' CurrentCulture here, not the CurrentUICulture the date fields use.
            If Not UserGetFormattedValue("Debtor_OutstandingBalance", res) Then
                ' The raw getter runs again here, so in design mode this formats the sample 1. For
                ' example, under en-GB that gives "£1.00".
                res = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label wins. Otherwise the language entry "OutstandingBalance" is used, with
    ''' "Outstanding Balance" as the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_OutstandingBalance", res) Then
                res = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The key "Debtor_OutstandingBalance" is the same string that the _Formatted and _Label
    ''' members pass, so all three lookups for this field share one key.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' In design mode the sample balance is 1, so under Automatic the field is shown in
                ' List mode too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Only an exact zero hides the balance in List mode. A negative
                            ' balance is still shown.
                            If Debtor_OutstandingBalance = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ScheduledPayments"
    ''' <summary>
    ''' The attribute names the ScheduledPayments column of tblDebtor. The getter below applies no
    ''' length or range rule of its own.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' The design sample 1 is nonzero, so the designer shows this field in List mode under
            ' Automatic.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Each read goes back to Debtor_DebtorLK, so a debtor swapped in by other code is
            ' picked up on the next read without further steps here.
            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            ' The user format is checked before the currency pattern, exactly as for the
            ' outstanding balance.
            Dim res As String = ""
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", res) Then
                ' A zero amount still formats, for example "£0.00" under en-GB. Under Automatic in
                ' List mode, though, the _Visible member below hides that zero.
                res = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The language key "ScheduledPayments" drops the "Debtor_" prefix. "Scheduled Payments" is the
    ''' English text.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", res) Then
                res = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible settings override the value test below in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Same rule as the outstanding balance: zero scheduled payments
                            ' hides the field in List mode, and any nonzero amount shows it.
                            If Debtor_ScheduledPayments = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastInvoiceDate"
    ''' <summary>
    ''' The attribute names the LastInvoiceDate column of tblDebtor. The property is nullable, so a
    ''' debtor without an invoice date gives Nothing rather than a default date.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            ' Design-mode sample. The property type is Date?, so this text is converted to a
            ' date when it is returned.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The nullable type carries Nothing through from Debtor_DebtorLK, so the _Formatted
            ' and _Visible members can tell "no date" apart from a real one.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            ' A user format takes priority over the built-in date pattern below.
            Dim res As String = ""
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", res) Then
                ' A null date leaves res as "", so the field renders blank instead of showing
                ' a placeholder date.
                If Debtor_LastInvoiceDate IsNot Nothing Then
                    ' The month abbreviation comes from CurrentUICulture, so it follows the UI
                    ' language rather than the regional format culture. For example, 5 March
                    ' 2024 shows as "05-Mar-24" under an English UI culture. The two-digit
                    ' year drops the century.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            ' res is "" here when there was no override and no date.
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The language key "LastInvoiceDate" with the English text "Last Invoice Date" is used only
    ''' when no user label exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", res) Then
                res = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Under Automatic the List-mode test is the same Nothing check that _Formatted uses, so a
    ''' hidden field and an empty formatted text go together there.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Outside List mode a missing invoice date still shows the field, with an
                    ' empty formatted value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Only a missing date hides the field in List mode. Any stored
                            ' date, however old, is shown.
                            If Debtor_LastInvoiceDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentDate"
    ''' <summary>
    ''' The attribute names the LastPaymentDate column of tblDebtor. The field is handled the same
    ''' way as the invoice date.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            ' The design sample goes through the same text-to-date conversion as the invoice date
            ' sample.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Nothing from Debtor_DebtorLK stays Nothing here, so there is no fallback date.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            ' A user format is looked up first, under the key "Debtor_LastPaymentDate".
            Dim res As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", res) Then
                ' A date with a value is boxed as a plain Date, so the custom pattern applies to
                ' it directly. Nothing skips formatting and leaves res as "".
                If Debtor_LastPaymentDate IsNot Nothing Then
                    ' For example, the design sample 1 January 2000 shows as "01-Jan-00" under an
                    ' English UI culture.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user lookup, or else from the language key "LastPaymentDate" with
    ''' "Last Payment Date" as the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", res) Then
                res = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' User settings come first. Under Automatic, only List mode tests whether a payment date
    ''' exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' VB names are case-insensitive, so DebtOr_LastPaymentDate refers
                            ' to the same property as Debtor_LastPaymentDate.
                            If DebtOr_LastPaymentDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus"
    ''' <summary>
    ''' MaxLength 1 fits the single-letter status codes decoded in
    ''' Debtor_LastCardPaymentStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' "E" is one of the decoded codes, so the designer shows "Card Expired".
            If Bootstrapper.IsDesignMode Then Return "E"
            ' The raw status is passed through as is, with no trimming or case change, so the
            ' decoding in _Formatted compares the stored text directly.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            ' res stays "" unless a user format or one of the known codes sets it.
            Dim res As String = ""
            ' A user-formatted value skips the built-in code table completely, so an override can
            ' supply its own text for every status.
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", res) Then
                ' A missing status and any code outside E, F, P, S and X both end up as an
                ' empty string.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    res = ""
                Else
                    ' Code table: E Card Expired, F Failed, P Pending, S Successful, X Error
                    ' In Process. These texts do not go through XperiosLanguage, so they stay
                    ' the same whatever the UI language is.
                    Select Case Debtor_LastCardPaymentStatus
                        ' Each Case compares the whole string, so a code with extra characters,
                        ' such as "EX", falls through to Case Else and gives "".
                        Case "E"
                            res = "Card Expired"
                        Case "F"
                            res = "Failed"
                        Case "P"
                            res = "Pending"
                        Case "S"
                            res = "Successful"
                        Case "X"
                            res = "Error In Process"
                        Case Else
                            res = ""
                    End Select
                End If
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The label key is "Debtor_LastCardPaymentStatus". The language key "LastCardPaymentStatus"
    ''' falls back to "Last Card Payment Status".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", res) Then
                res = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' This test decides whether the status field is shown. The five per-status _Visible members
    ''' below are checked separately and do not depend on it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Outside List mode the status field is shown even when the status is missing,
                    ' with an empty formatted value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In VB, comparing a string to "" is also true when the string is
                            ' Nothing, so both a missing and an empty status hide the field in
                            ' List mode. A code outside the known set is non-empty, so the
                            ' field stays visible while its formatted text is blank.
                            If Debtor_LastCardPaymentStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Debtor_LastCardPaymentStatus_CardExpired"
    ''' <summary>
    ''' The per-status _Visible members test no value. Under Automatic they are always shown, in
    ''' every view mode, whatever the debtor's current status is. Only an explicit Hidden
    ''' setting turns one off.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            ' The key adds the status name to the field key, giving
            ' "Debtor_LastCardPaymentStatus_CardExpired", so each status can be set on its own.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                ' As in the other _Visible members, an unrecognised visibility value hides this
                ' entry.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus_Failed"
    ''' <summary>
    ''' Same rule as CardExpired, keyed on "Debtor_LastCardPaymentStatus_Failed". Only a Hidden
    ''' setting or an unrecognised value returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus_Pending"
    ''' <summary>
    ''' Keyed on "Debtor_LastCardPaymentStatus_Pending". The debtor's status is not checked, so a
    ''' debtor with status "S" still has this return True under Automatic.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus_Successful"
    ''' <summary>
    ''' Keyed on "Debtor_LastCardPaymentStatus_Successful". The result depends only on the user
    ''' visibility setting.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus_ErrorInProcess"
    ''' <summary>
    ''' Keyed on "Debtor_LastCardPaymentStatus_ErrorInProcess". This is the entry matching code "X"
    ''' in the code table above.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "Debtor_ContactName"
    ''' <summary>
    ''' The attribute names the ContactName column of tblContact with MaxLength 100. The getter
    ''' itself does not shorten longer text.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The design placeholder is non-empty, so the designer shows this field in List mode
            ' under Automatic.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' When Debtor_DebtorLK is Nothing, the null-conditional returns Nothing instead of
            ' throwing.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' With no user label, the language key "ContactName" is used, falling back to "Contact Name".
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", res) Then
                res = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible settings apply in every view mode. Only Automatic goes on to test the
    ''' name.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Outside List mode the field is shown under Automatic even when the contact name
                ' is missing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' As with the card status, "" also matches Nothing here, so a
                            ' debtor with no contact name has this field hidden in List mode.
                            If Debtor_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Individual"
    ''' <summary>
    ''' The attribute names the Individual column of tblContact. This field has a raw value, label
    ''' and visibility but no _Formatted member.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design sample False does not affect visibility, because _Visible never reads
            ' this value.
            If Bootstrapper.IsDesignMode Then Return False
            ' The value comes from the same Debtor_DebtorLK object as the debtor balances, even
            ' though the attribute points at tblContact.
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property

    ''' <summary>
    ''' The language key and its English text are both "Individual". A user label under
    ''' "Debtor_Individual" replaces them.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", res) Then
                res = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Only Hidden or an unrecognised visibility value returns False. Visible and Automatic both
    ''' return True.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Individual is a Boolean with no empty state, so Automatic shows it in
                    ' every view mode. Both inner branches are empty, and the Return True
                    ' after the Select applies to List and non-List alike.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ContactCategory"
    ''' <summary>
    ''' The attribute names the ContactCategory column of tblContact. The value is an Integer with
    ''' no formatted form in this class.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The design sample 1 is nonzero, so the field shows in List mode in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property

    ''' <summary>
    ''' The language key "ContactCategory" is used with "Contact Category" as the English text when
    ''' no user label exists.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", res) Then
                res = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Under Automatic, only List mode looks at the category number.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A category of 0 hides the field in List mode; any other value,
                            ' including a negative one, shows it.
                            If Debtor_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every other view mode a zero category is still shown under Automatic.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Title"
    ''' <summary>
    ''' The attribute names the Title column of tblContact with MaxLength 10. The getter returns the
    ''' stored text unchanged.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' The placeholder text keeps the field non-empty in design mode, so its List-mode
            ' visibility shows as True.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    ''' <summary>
    ''' Both the language key and the English fallback text are "Title".
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_Title", res) Then
                res = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The key "Debtor_Title" matches the one passed to the label lookup above.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' The same empty-string rule applies to Title, FirstName, LastName
                            ' and both address lines: Nothing or "" hides the field in List
                            ' mode only.
                            If Debtor_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_FirstName"
    ''' <summary>
    ''' The attribute names the FirstName column of tblContact with MaxLength 30, the same limit as
    ''' LastName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            ' The design placeholder is returned before Debtor_DebtorLK is touched, so the
            ' designer needs no debtor.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to the language key "FirstName" with "First Name" as the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", res) Then
                res = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' User settings apply first. Under Automatic, List mode hides a missing or empty first name.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A first name made only of spaces is not equal to "", so it still
                            ' shows the field.
                            If Debtor_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastName"
    ''' <summary>
    ''' The attribute names the LastName column of tblContact with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            ' In design mode this placeholder is returned instead of a debtor value.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' The label lookup uses the key "Debtor_LastName", then the language key "LastName" with "Last
    ''' Name" as the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", res) Then
                res = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same List-mode empty-string rule as FirstName, keyed on "Debtor_LastName".
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' For example, a last name of "" or Nothing returns False here, while
                            ' "Smith" returns True.
                            If Debtor_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_AddressLine1"
    ''' <summary>
    ''' The attribute names the AddressLine1 column of tblContact with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", res) Then
                res = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Under Automatic, only List mode checks whether the first address line holds text.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Nothing and "" both hide the field here. Any other text, even a
                            ' single space, shows it.
                            If Debtor_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_AddressLine2"
    ''' <summary>
    ''' The attribute names the AddressLine2 column of tblContact with MaxLength 50, the same as
    ''' AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            ' The design placeholder is non-empty, like the other contact text fields.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", res) Then
                res = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' An empty second address line hides the field only in List mode under Automatic. Hidden and
    ''' Visible settings override that.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Because Nothing and "" compare equal here, a debtor with no second
                            ' address line gets False in List mode.
                            If Debtor_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Town"
    ''' <summary>
    ''' The attribute names the Town column of tblContact with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            ' In design mode the town placeholder is returned without reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' With no debtor loaded, the null-conditional gives Nothing for the town.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' A user label under "Debtor_Town" wins. Otherwise the language key "Town" is used, with
    ''' "Town" as the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_Town", res) Then
                res = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return res
        End Get
    End Property
#End Region

#End Region

End Class
