' Exposes read-only direct debit, gift aid, payment and invoice fields of the applicant's debtor
' record. Each field has one value property that reads the looked-up record Debtor_DebtorLK and
' returns a fixed placeholder in design mode. Most fields also have _Label and _Visible
' companions, and some have a _Formatted companion; these all call the value property, so they
' always reflect the same lookup. The user hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility are asked first, and the built-in defaults apply only when a hook
' declines or answers Notspecified. The client and data proxy namespaces are imported only on
' builds without the __MOBILE__ symbol.
#If Not __MOBILE__ Then
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class TuitionApplicantViewModel


    ''' <summary>
    ''' The editor attribute maps this property to column DDAccountNo of tblDebtor with an
    ''' 8-character limit; the getter itself only reads and enforces no length.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            ' In design mode the getter returns a sample string before the lookup is touched, so
            ' bound layouts show text without a loaded debtor.
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            End If
            ' The null-conditional read yields Nothing, not an empty string, when no debtor is
            ' looked up, so callers comparing with "" rely on VB string equality.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the hook when it returns True and fills labelDsc by reference;
    ''' otherwise it comes from the language table, with the English text passed as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim labelDsc As String = ""
            ' The hook key keeps the Debtor_ prefix while the language key below drops it, so a
            ' per-screen override and the shared translation are looked up under different names.
            If UserGetLabelDsc("Debtor_DDAccountNo", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' A Show or Hide answer from the hook is final, and Notspecified falls through to a data rule
    ''' that hides the field only in View mode when it is empty; every other view mode keeps it
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so both a missing debtor
                    ' record and a blank account number hide the field here.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDAccountNo = "" Then Return False
                    Return True
                ' An enum value outside the three handled cases hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mapped to DDAccountName in tblDebtor with a 60-character limit; it follows the same
    ''' design-mode and lookup path as the account number above.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            End If
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim labelDsc As String = ""
            ' Hook key "Debtor_DDAccountName" is tried first, and the language key "DDAccountName"
            ' is used only when the hook returns False.
            If UserGetLabelDsc("Debtor_DDAccountName", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the account number, Nothing and "" both count as empty, so the name
                    ' is hidden in View mode when either holds.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDAccountName = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the string fields, this value is a non-nullable Decimal, so the empty case cannot be
    ''' told apart from a real zero amount.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' Design mode returns 1, which the _Formatted property below renders as one unit of
            ' the current currency.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK?.DDAmount, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' The hook may supply its own text; otherwise the amount is formatted with the standard
    ''' currency specifier.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", formattedValue) = False Then
                ' Interpolation formats with the thread's current culture, not the UI culture the
                ' date properties pass explicitly; for example 1234.5 under en-GB gives £1,234.50,
                ' and zero still renders as an amount rather than blank.
                formattedValue = $"{Debtor_DDAmount:c}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Decimal with Nothing compares it with zero, so a zero amount
                    ' counts as empty and is hidden in View mode, while a negative amount still
                    ' shows.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDAmount = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mapped to DDRef in tblDebtor with a 50-character limit; it is read straight from the lookup
    ''' with no trimming or formatting.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            End If
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDRef", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or blank reference hides the field in View mode, by the same
                    ' Nothing-equals-"" rule as the other string fields.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDRef = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Date fields are nullable, so unlike the Decimal fields a missing value stays distinguishable
    ''' from any real date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            ' The result starts as "", so when the hook declines and there is no date the
            ' formatted text is empty rather than a default date.
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", formattedValue) = False Then
                If Debtor_DDStartDate.HasValue = True Then
                    ' The custom pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year; passing CurrentUICulture takes the month names from the UI
                    ' language rather than from the formatting culture.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Emptiness for a date is HasValue = False rather than a comparison with "",
                    ' so a null lookup and a null column both hide the field in View mode.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDStartDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads DDNextPaymentDate and follows the same nullable-date pattern as the start date above:
    ''' placeholder in design mode, Nothing when no debtor is looked up.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", formattedValue) = False Then
                If Debtor_DDNextPaymentDate.HasValue = True Then
                    ' It uses the same culture-bound dd-MMM-yy pattern as the other date fields,
                    ' so all dates on the view render consistently.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden in View mode only when there is no date; in other modes it shows even
                    ' when empty, unless the hook says otherwise.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDNextPaymentDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Read as a Decimal like DDAmount, so a missing debtor and a zero submitted amount look the
    ''' same to the formatting and visibility code below.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", formattedValue) = False Then
                ' Currency text comes from the current culture, so the symbol and separators
                ' change with the thread's culture, not with the debtor record.
                formattedValue = $"{Debtor_DDSubmittedAmount:c}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero is treated as empty here, so a submitted amount of exactly zero is
                    ' hidden in View mode.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDSubmittedAmount = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable date read from DDSubmittedDate; the formatted and visible companions below treat a
    ''' null value as empty.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", formattedValue) = False Then
                If Debtor_DDSubmittedDate.HasValue = True Then
                    ' The Date? value is passed to String.Format as is; the HasValue test just
                    ' above ensures a value is present whenever this line runs.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_DDSubmittedDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The gift aid agreement date follows the same nullable-date path; the editor attribute maps
    ''' it to GiftAidAgreementDate in tblDebtor.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", formattedValue) = False Then
                If Debtor_GiftAidAgreementDate.HasValue = True Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", labelDsc) = False Then
                ' The language key "GiftAidAgreementDate" has "Gift Aid Agreement Date" as its
                ' second argument, while the hook is asked under "Debtor_GiftAidAgreementDate".
                labelDsc = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_GiftAidAgreementDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads LastPaymentReminder as a nullable date, returning Nothing when no debtor is looked up.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", formattedValue) = False Then
                If Debtor_LastPaymentReminder.HasValue = True Then
                    ' Only the date part appears in the pattern, so any time of day stored in the
                    ' value is dropped from the display text.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_LastPaymentReminder.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The outstanding balance is a Decimal; a missing debtor record and a settled balance both end
    ''' up treated as zero by the visibility rule below.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK?.OutstandingBalance, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", formattedValue) = False Then
                ' Negative balances are shown in the culture's negative currency pattern, for
                ' example with a leading minus or parentheses depending on the culture.
                formattedValue = $"{Debtor_OutstandingBalance:c}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Because zero is treated as empty, a fully settled balance is hidden in View
                    ' mode and shows only in other view modes or when the hook forces Show.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_OutstandingBalance = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Although the name suggests a count, the value is typed Decimal and formatted as currency
    ''' below, so it is shown as a money amount.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK?.ScheduledPayments, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", formattedValue) = False Then
                ' Without a hook override this always produces currency text, for example 1 in
                ' design mode renders as one currency unit.
                formattedValue = $"{Debtor_ScheduledPayments:c}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_ScheduledPayments", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A scheduled-payments value of zero is hidden in View mode, the same way as
                    ' the other Decimal fields.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_ScheduledPayments = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The last invoice date follows the same nullable-date pattern: a placeholder in design mode
    ''' and Nothing when no debtor is looked up.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", formattedValue) = False Then
                If Debtor_LastInvoiceDate.HasValue = True Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no invoice date the field is hidden in View mode, but it still shows in
                    ' other view modes.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_LastInvoiceDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The last payment date is read from the lookup with no conversion; it sits next to
    ''' LastCardPaymentStatus, which holds a one-letter outcome code.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", formattedValue) = False Then
                If Debtor_LastPaymentDate.HasValue = True Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentDate", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same HasValue-based rule as the other dates decides visibility when the
                    ' hook answers Notspecified.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_LastPaymentDate.HasValue = False Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A one-character status code (MaxLength 1); the design-mode sample "E" lets the designer show
    ''' the "Card Expired" text from the formatter below.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "E"
            End If
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", formattedValue) = False Then
                ' A null status gives empty text before any code matching happens.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    formattedValue = ""
                Else
                    ' Select Case on strings compares with the project's Option Compare setting,
                    ' so whether a lowercase code matches depends on that setting.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E"
                            formattedValue = "Card Expired"
                        Case "F"
                            formattedValue = "Failed"
                        Case "P"
                            formattedValue = "Pending"
                        Case "S"
                            formattedValue = "Successful"
                        Case "X"
                            formattedValue = "Error In Process"
                        ' An unrecognised code gives empty text rather than echoing the raw
                        ' letter, so new codes stay invisible until they are added here.
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility tests the raw code, not the formatted text, so an unrecognised
                    ' code keeps the field visible in View mode even though its formatted text is
                    ' empty.
                    If ViewMode = ViewModeEnum.View AndAlso Debtor_LastCardPaymentStatus = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A per-code visibility flag: with no hook answer it is True regardless of the debtor's actual
    ''' status, so any filtering by the current code has to happen in the hook or the view.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            ' Same as the card-expired flag, but keyed "Debtor_LastCardPaymentStatus_Failed"; here
            ' Notspecified also means visible, and any unexpected enum value hides it.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


End Class
