' Exposes read-only fields of the record in Debtor_DebtorLK to the view, each as a group of
' properties: a raw value, often a formatted string, a caption and a visibility flag. Every value
' getter checks three things in order: a fixed sample while Bootstrapper.IsDesignMode is True,
' then Nothing or False when Debtor_DebtorLK is Nothing, and only then the matching member of the
' lookup. The formatted, caption and visibility properties read the raw value getter rather than
' the lookup, so they share its design-mode and missing-lookup behaviour. Each of them first
' offers its work to a user hook (UserGetFormattedValue, UserGetLabelDsc or
' UserCodeCheckVisibility), keyed by the property's own name, and the built-in rule runs only when
' the hook declines. No state is kept here, so every read recomputes its result.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Debtor"

#Region "Designer"
    ''' <summary>
    ''' Builds the caption for the next-payment-date field. The hook key carries the Debtor_ prefix,
    ''' while the language lookup uses the bare field name plus a default English caption, so both
    ''' strings must change together if the field is renamed.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim strTranslatedLabel = ""

            ' A False result means the hook supplied nothing and the language lookup decides. A
            ' True result returns whatever the hook left in strTranslatedLabel, which starts as an
            ' empty string.
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the next-payment-date control is shown. An explicit True or False from
    ''' UserCodeCheckVisibility wins outright. Under Auto, only table view can hide the field, and
    ''' only when its value is Nothing, so an empty column can drop out of a grid while every other
    ''' view keeps the control present.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            If Debtor_DDNextPaymentDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that none of the cases
            ' above match, and the field is then hidden.
            Return False

        End Get
    End Property
#End Region ''Designer


#Region "Get/Set"

    ''' <summary>
    ''' Decimal is a value type, so Return Nothing yields 0. Without a lookup the amount therefore
    ''' reads as zero, the same as a stored zero, and the formatted and visibility properties below
    ''' cannot tell the two apart.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")> Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' In design mode the getter returns a fixed sample of 1 and never reads
            ' Debtor_DebtorLK, so the layout can be previewed without data.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DDSubmittedAmount
        End Get
    End Property

    ''' <summary>
    ''' Text for the submitted amount. When no hook supplies it, the amount is formatted as
    ''' currency.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim strFormatted = ""

            ' If the hook returns True, its text is used as is and the currency format below is
            ' skipped.
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", strFormatted) = False Then
                ' No format provider is passed, so {0:c} uses the thread's current culture for
                ' symbol, separators and decimals. For example, 1234.5 becomes $1,234.50 under US
                ' English. Because the getter returns 0 without a lookup, this prints a zero
                ' amount rather than an empty string.
                strFormatted = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' The default caption passed to the language lookup is used only when that lookup finds no
    ''' translation for the key DDSubmittedAmount.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_DDSubmittedAmount", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the submitted amount, with the same precedence as the other fields: hook
    ''' result first, then the view-mode rule under Auto.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Comparing a Decimal with Nothing compares it with 0. In table view a
                            ' real zero amount, and the zero returned when there is no lookup,
                            ' both hide the column, while any nonzero amount, negative ones
                            ' included, shows it.
                            If Debtor_DDSubmittedAmount = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property

#End Region ''Designer
#Region "Get/Set"

    ''' <summary>
    ''' Date? lets a missing lookup surface as Nothing, unlike the Decimal getters, which collapse
    ''' it to zero. The design-mode branch returns a string literal that Visual Basic converts to
    ''' the Date result.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")> Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DDSubmittedDate
        End Get
    End Property

    ''' <summary>
    ''' Text for the submitted date. It is empty when there is no date, unless a hook supplies text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim strFormatted = ""

            If UserGetFormattedValue("Debtor_DDSubmittedDate", strFormatted) = False Then
                ' The HasValue guard leaves strFormatted empty for an absent date instead of
                ' formatting Nothing.
                If Debtor_DDSubmittedDate.HasValue Then
                    ' CurrentUICulture is passed explicitly, so the month abbreviation in
                    ' dd-MMM-yy follows the interface language, while the currency fields above
                    ' follow the formatting culture. The pattern gives a two-digit day, the
                    ' abbreviated month and a two-digit year, joined by hyphens.
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the submitted date: the hook key keeps the Debtor_ prefix, and the language key
    ''' does not.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_DDSubmittedDate", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the submitted date, following the same hook-first, then view-mode rule.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' A nullable date can be tested with Is Nothing, so only a truly
                            ' absent date hides the table column. Any stored date, however old,
                            ' keeps it visible.
                            If Debtor_DDSubmittedDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Reads the gift aid agreement date through the same three steps as the other dates:
    ''' design-mode sample, Nothing without a lookup, otherwise the lookup's member.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")> Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.GiftAidAgreementDate
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim strFormatted = ""

            ' The hook is consulted even when the date is absent, so a hook can supply text for an
            ' empty date. Only the built-in branch leaves it blank.
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", strFormatted) = False Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' The default caption applies only if the language lookup has no entry for
    ''' GiftAidAgreementDate.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' In views other than table view, Auto always shows this control, whatever the date, so the
    ''' form keeps a place for entering or checking it.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' A missing lookup and a Nothing member both reach this test as
                            ' Nothing and hide the grid column.
                            If Debtor_GiftAidAgreementDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer
#Region "Get/Set"

    ''' <summary>
    ''' Date of the last payment reminder from the lookup. It is Nothing when Debtor_DebtorLK is
    ''' missing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")> Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LastPaymentReminder
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim strFormatted = ""

            ' The hook key must match the property name exactly. An unmatched key falls through to
            ' the built-in dd-MMM-yy format.
            If UserGetFormattedValue("Debtor_LastPaymentReminder", strFormatted) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the last payment reminder, falling back to its default English text when there
    ''' is no translation.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_LastPaymentReminder", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other fields: a hook's explicit answer beats the Auto rule.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Table view hides the column only when the reminder date is Nothing.
                            If Debtor_LastPaymentReminder Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Outstanding balance as a Decimal. With no lookup, Nothing becomes 0, so a missing record
    ''' shows as a zero balance.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")> Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.OutstandingBalance
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim strFormatted = ""

            ' With no hook text, the balance is formatted as currency in the current culture. A
            ' negative balance takes that culture's negative currency pattern, such as a leading
            ' minus sign or parentheses.
            If UserGetFormattedValue("Debtor_OutstandingBalance", strFormatted) = False Then
                strFormatted = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' The caption lookup key is the bare field name OutstandingBalance, and the hook key keeps the
    ''' Debtor_ prefix.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_OutstandingBalance", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the outstanding balance.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Decimal compared with Nothing means compared with 0, so in table
                            ' view a settled zero balance hides the column exactly as a missing
                            ' lookup does.
                            If Debtor_OutstandingBalance = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Scheduled payments as a Decimal. The design-mode sample is 1, and with no lookup the value
    ''' is 0.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")> Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim strFormatted = ""

            If UserGetFormattedValue("Debtor_ScheduledPayments", strFormatted) = False Then
                ' Uses the same culture-dependent {0:c} format as the other amounts, so 0 prints
                ' as a zero currency amount rather than blank.
                strFormatted = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for scheduled payments, using its bare language key and default English text.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_ScheduledPayments", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for scheduled payments, with the same three-way hook check.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' A zero total, or no lookup, hides the column in table view. Any
                            ' nonzero value shows it.
                            If Debtor_ScheduledPayments = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Last invoice date, following the nullable-date pattern.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")> Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim strFormatted = ""

            ' A hook's text wins. Otherwise an empty string is returned when there is no date.
            If UserGetFormattedValue("Debtor_LastInvoiceDate", strFormatted) = False Then
                If Debtor_LastInvoiceDate.HasValue Then
                    ' The culture is taken from the UI thread, so the same date can show different
                    ' month abbreviations for users with different interface languages.
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the last invoice date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_LastInvoiceDate", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last invoice date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' A Nothing date hides the column in table view only.
                            If Debtor_LastInvoiceDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Last payment date from the lookup, with the design-mode and missing-lookup branches ahead of
    ''' the read.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")> Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim strFormatted = ""

            ' When the hook declines, the date is formatted only if present, so a missing date
            ' stays blank rather than raising an error.
            If UserGetFormattedValue("Debtor_LastPaymentDate", strFormatted) = False Then
                If Debtor_LastPaymentDate.HasValue Then
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If

            Return (strFormatted)

        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the last payment date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_LastPaymentDate", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last payment date, under the same rules as the other dates.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Only a Nothing date hides the table column.
                            If Debtor_LastPaymentDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer
#Region "Get/Set"

    ''' <summary>
    ''' One-character status code, as the maxlength of 1 on the editor attribute shows. The
    ''' design-mode sample E maps to Card Expired in the formatted property, so the designer shows a
    ''' real status text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", maxlength:=1)> Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "E"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LastCardPaymentStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text. It is empty for Nothing or for any code not listed,
    ''' so an unrecognised code shows blank instead of the raw letter.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim strFormatted = ""

            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", strFormatted) = False Then
                ' A Nothing status is checked before the Select Case, so the empty text for a
                ' missing lookup comes from this branch.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    strFormatted = ""
                Else
                    ' Status texts are fixed English strings and do not go through XperiosLanguage
                    ' as the captions do, so translating them means supplying them from the
                    ' UserGetFormattedValue hook.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E"
                            strFormatted = "Card Expired"
                        Case "F"
                            strFormatted = "Failed"
                        Case "P"
                            strFormatted = "Pending"
                        Case "S"
                            strFormatted = "Successful"
                        Case "X"
                            strFormatted = "Error In Process"
                        ' Any other code, for example an unlisted letter, falls through to an
                        ' empty string.
                        Case Else
                            strFormatted = ""
                    End Select
                End If
            End If

            Return (strFormatted)
        End Get
    End Property

#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the card payment status field.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the status field as a whole. The per-status properties below are separate
    ''' flags.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' In Visual Basic a Nothing string compares equal to "", so both a
                            ' missing lookup and an empty code hide the column in table view.
                            If Debtor_LastCardPaymentStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Per-status flag for Card Expired. Under Auto it is True regardless of view mode or of the
    ''' current status, so only a hook returning False can hide this option. The hook key is the
    ''' field key with the status name appended.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Per-status flag for Failed. It follows the same rule: shown under Auto and hidden only by an
    ''' explicit False from the hook.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Per-status flag for Pending. Auto shows it unconditionally, without reading
    ''' Debtor_LastCardPaymentStatus.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Per-status flag for Successful. Only the hook keyed Debtor_LastCardPaymentStatus_Successful
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Per-status flag for Error In Process. Its key uses ErrorInProcess without spaces, while the
    ''' displayed status text has them.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
            End Select
            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' The editor attribute names tblContact, but the value is read from the same Debtor_DebtorLK
    ''' as the debtor fields. MaxLength 100 is declared on the attribute, and the getter does not
    ''' enforce it. No formatted property exists for this field, so the raw string is what the view
    ''' binds.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.ContactName
        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the contact name.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_ContactName", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact name.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ContactName")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' Nothing and the empty string both equal "" here, so a blank name or
                            ' a missing lookup hides the table column.
                            If Debtor_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"

    ''' <summary>
    ''' Boolean flag from the contact fields. Design mode and a missing lookup both return False, so
    ''' a missing record reads the same as a contact that is not flagged.
    ''' </summary>
    <VSEditor("tblContact", "Individual")> Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Debtor_DebtorLK Is Nothing Then Return False
            Return Debtor_DebtorLK.Individual
        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' The language key and the default caption are both Individual.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_Individual", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, this flag is never hidden by its value: a False flag is still
    ''' meaningful, so it is not treated as empty.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Individual")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' This Select Case has only a Case Else, so under Auto the result is True in
                    ' every view mode, table view included.
                    Select Case ViewMode

                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer


#Region "Get/Set"

    ''' <summary>
    ''' Integer category. Return Nothing yields 0, so a missing lookup and a category of 0 look
    ''' identical.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")> Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.ContactCategory
        End Get
    End Property


#End Region ''Get/Set

#Region "Designer"
    ''' <summary>
    ''' Caption for the contact category.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim strTranslatedLabel = ""

            If UserGetLabelDsc("Debtor_ContactCategory", strTranslatedLabel) = False Then
                strTranslatedLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return (strTranslatedLabel)
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact category.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Table
                            ' An Integer compared with Nothing is compared with 0, so a zero
                            ' category, or no lookup, hides the table column.
                            If Debtor_ContactCategory = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True ''Must be true for validation to work
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region ''Designer

#Region "Get/Set"


    ''' <summary>
    ''' Title string from the lookup, declared with MaxLength 10 on its editor attribute. The getter
    ''' returns Nothing when Debtor_DebtorLK is Nothing and a placeholder text in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Title Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.Title
        End Get
    End Property

#End Region ''Get/Set

#End Region 'Debtor

End Class
