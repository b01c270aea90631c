' Exposes a debtor's direct-debit, gift aid, balance, invoice, payment, card-status and contact
' fields to the view as read-only properties, all read from Debtor_DebtorLK. Most fields come as a
' group of properties: the raw value, plus some of _Formatted, _Label and _Visible. Each companion
' property first passes its own key string to a user hook (UserGetFormattedValue, UserGetLabelDsc
' or UserCodeCheckVisibility) and falls back to a built-in default only when the hook does not
' decide. The hook keys must match the value property names, with a suffix for per-code keys, or
' overrides will not be found. In design mode the value properties return fixed placeholders
' instead of touching Debtor_DebtorLK.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Raw value. In design mode it returns a placeholder. Otherwise the null-conditional read
    ''' gives Nothing when Debtor_DebtorLK is Nothing, so the result is an empty Date? rather than
    ''' an exception.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            ' The placeholder is a string literal, and VB's implicit conversion turns it into the
            ' Date? result.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property


    ''' <summary>
    ''' Display text for the date. A user override from UserGetFormattedValue wins. Otherwise a
    ''' missing date gives an empty string, and a present date is formatted as dd-MMM-yy; for
    ''' example, the fifth of March shows as 05-Mar- followed by the two-digit year.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim sreturn As String = ""
            ' When the hook reports True, sreturn is returned as it stands after the call, and the
            ' default formatting below is skipped entirely.
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", sreturn) = True Then Return sreturn


            ' The empty Then branch is deliberate flow: sreturn keeps its initial empty string, so
            ' a missing date renders as blank text rather than a formatted default date.
            If Debtor_DDNextPaymentDate.HasValue = False Then
            Else
                ' The format uses CurrentUICulture, not CurrentCulture, so the month abbreviation
                ' follows the user-interface language. The currency amounts further down use plain
                ' String.Format, which takes the current culture instead.
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Caption text. A user-supplied label wins; otherwise XperiosLanguage looks up the
    ''' column-named key, with the English text as the fallback when no translation is found.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_DDNextPaymentDate", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Three-way visibility. Hidden and Visible from the user hook are final. AutoDecide shows the
    ''' field in every mode except ViewMode, where it is shown only if the date has a value. Any
    ''' other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    ' Only ViewMode applies the has-value test; every other mode lands in Case
                    ' Else and shows the field unconditionally.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_DDNextPaymentDate.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Decimal amount. The If(…, 0D) coalesce turns a missing Debtor_DebtorLK into zero, so callers
    ''' never see Nothing here.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", sreturn) = True Then Return sreturn
            ' The "c" format uses the current culture's currency symbol and decimals; for example,
            ' 12.5 under a British English culture gives £12.50.
            sreturn = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            Return sreturn
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_DDSubmittedAmount", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Same visibility rules as the date fields, except that in ViewMode the field is hidden when
    ''' the amount is exactly 0.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A genuine zero and a missing debtor both read as 0 here, so both
                            ' hide the field in ViewMode.
                            If Debtor_DDSubmittedAmount = 0 Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Submitted date read from Debtor_DebtorLK. It follows the same design-mode placeholder and
    ''' Nothing-propagation rules as DDNextPaymentDate.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property


    ''' <summary>
    ''' The user override wins. Otherwise the date is formatted dd-MMM-yy in the UI culture, or left
    ''' blank when it has no value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", sreturn) = True Then Return sreturn


            If Debtor_DDSubmittedDate.HasValue = False Then
            Else
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label lookup keyed DDSubmittedDate, with the English fallback when no translation exists.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_DDSubmittedDate", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' In ViewMode under AutoDecide, the field hides when no submitted date is recorded; other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_DDSubmittedDate.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Gift aid agreement date. It returns Nothing when Debtor_DebtorLK is absent, and a
    ''' placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property


    ''' <summary>
    ''' Blank text for a missing date; otherwise dd-MMM-yy using CurrentUICulture, unless the user
    ''' hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", sreturn) = True Then Return sreturn


            If Debtor_GiftAidAgreementDate.HasValue = False Then
            Else
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label key GiftAidAgreementDate, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Hides in ViewMode only when the agreement date is empty, provided the hook answered
    ''' AutoDecide.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_GiftAidAgreementDate.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Date of the last payment reminder, read through the same null-conditional path as the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property


    ''' <summary>
    ''' Same blank-or-dd-MMM-yy rule as the other date displays, after the user override check.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", sreturn) = True Then Return sreturn


            If Debtor_LastPaymentReminder.HasValue = False Then
            Else
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label key LastPaymentReminder, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_LastPaymentReminder", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide, an unset reminder date hides the field in ViewMode only.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_LastPaymentReminder.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Outstanding balance as a Decimal; design mode returns 1 so currency layouts can be seen in
    ''' the designer.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.OutstandingBalance
        End Get
    End Property


    ''' <summary>
    ''' Currency text using the current culture unless the user hook overrides it. A balance of 0
    ''' still formats, as £0.00 under British English, even though the Visible rule hides it in
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", sreturn) = True Then Return sreturn
            sreturn = String.Format("{0:c}", Debtor_OutstandingBalance)
            Return sreturn
        End Get
    End Property


    ''' <summary>
    ''' Label key OutstandingBalance, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_OutstandingBalance", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide, a zero balance hides the field in ViewMode; a negative balance is non-zero
    ''' and stays visible.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_OutstandingBalance = 0 Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Scheduled payments amount as a Decimal; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property


    ''' <summary>
    ''' Currency formatting with the current culture, after the user override check.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", sreturn) = True Then Return sreturn
            sreturn = String.Format("{0:c}", Debtor_ScheduledPayments)
            Return sreturn
        End Get
    End Property


    ''' <summary>
    ''' Label key ScheduledPayments, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_ScheduledPayments", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide in ViewMode, the field hides only when the amount is exactly zero.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_ScheduledPayments = 0 Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Last invoice date, Nothing when Debtor_DebtorLK is absent.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property


    ''' <summary>
    ''' The user override wins; otherwise a missing date gives blank text and a present date gives
    ''' dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", sreturn) = True Then Return sreturn


            If Debtor_LastInvoiceDate.HasValue = False Then
            Else
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label key LastInvoiceDate, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_LastInvoiceDate", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide in ViewMode, the field shows only when an invoice date is present.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_LastInvoiceDate.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Last payment date, read through the same null-conditional path.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property


    ''' <summary>
    ''' Same override, then blank-or-dd-MMM-yy, sequence as the other date displays.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", sreturn) = True Then Return sreturn


            If Debtor_LastPaymentDate.HasValue = False Then
            Else
                sreturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label key LastPaymentDate, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_LastPaymentDate", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide in ViewMode, the field hides when no last payment date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Debtor_LastPaymentDate.HasValue = False Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' One-character status code, as the MaxLength of 1 states. Design mode returns the code that
    ''' formats as Card Expired.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "E"
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property


    ''' <summary>
    ''' Turns the stored code into display text. The codes are E, F, P, S and X; Nothing or any
    ''' other code gives an empty string. These texts are fixed English and do not go through
    ''' XperiosLanguage, so only the user hook can localise them.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim sreturn As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", sreturn) = True Then Return sreturn


            If Debtor_LastCardPaymentStatus Is Nothing Then
                sreturn = ""
            Else
                ' Each Case compares the whole string, so a stored value longer than one
                ' character, or a letter not listed, falls to Case Else and shows blank.
                Select Case Debtor_LastCardPaymentStatus

                    Case "E"
                        sreturn = "Card Expired"
                    Case "F"
                        sreturn = "Failed"
                    Case "P"
                        sreturn = "Pending"
                    Case "S"
                        '   SUCCESS
                        sreturn = "Successful"
                    Case "X"
                        sreturn = "Error In Process"
                    Case Else
                        sreturn = ""
                End Select
            End If


            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Label key LastCardPaymentStatus, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' In ViewMode under AutoDecide, the field hides only for an empty status. An unrecognised code
    ''' such as Z is non-empty, so it stays visible even though its formatted text is blank.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' status also hides the field here.
                            If Debtor_LastCardPaymentStatus = "" Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Card Expired option. The hook key is the field name plus a suffix.
    ''' AutoDecide always shows it, with no ViewMode or value check, unlike the field-level Visible
    ''' properties.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide : Return True
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Failed option. The hook's Hidden or Visible answer is final, AutoDecide
    ''' shows it, and any other value hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide : Return True
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Pending option, decided by the user hook alone, with AutoDecide treated
    ''' as visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide : Return True
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Successful option, keyed with the _Successful suffix. AutoDecide means
    ''' shown.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide : Return True
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Error In Process option. The key suffix drops the spaces used in the
    ''' display text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide : Return True
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Contact name, read from Debtor_DebtorLK although the attribute names tblContact. Design mode
    ''' returns a bracketed placeholder string.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property


    ''' <summary>
    ''' Label key ContactName, with the English fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_ContactName", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Under AutoDecide in ViewMode, the field hides when the name is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Both Nothing and an empty string compare equal to "" in VB, so
                            ' either one hides the field.
                            If Debtor_ContactName = "" Then
                                bReturn = False
                            Else
                                bReturn = True
                            End If
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Boolean flag from Debtor_DebtorLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property


    ''' <summary>
    ''' Label key Individual, where the fallback text is the same word as the key.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_Individual", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return sreturn


        End Get
    End Property


    ''' <summary>
    ''' Unlike the other fields, AutoDecide has no ViewMode test: the inner Select holds only Case
    ''' Else, so the field always shows unless the hook says Hidden or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDecide
                    Dim bReturn As Boolean
                    Select Case ViewMode
                        Case Else : bReturn = True
                    End Select
                    Return bReturn
                Case Else : Return False
            End Select

        End Get
    End Property





    ''' <summary>
    ''' Integer category from Debtor_DebtorLK. Design mode returns 1. This field has only a Label
    ''' companion, with no formatted text or visibility property.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property


    ''' <summary>
    ''' Label key ContactCategory, with the English fallback text when no translation exists.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim sreturn As String = ""


            If UserGetLabelDsc("Debtor_ContactCategory", sreturn) = True Then Return sreturn


            sreturn = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return sreturn


        End Get
    End Property


End Class
