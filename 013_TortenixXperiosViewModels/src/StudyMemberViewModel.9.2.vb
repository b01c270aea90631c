' Exposes read-only debtor and contact fields from the Debtor_DebtorLK lookup (an
' LKDebtorViewModel) as display-ready properties of this partial view model. Each field has a raw
' getter plus, depending on the field, _Formatted, _Label and _Visible companions. Every companion
' asks a user-code hook first (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility)
' and uses built-in rules only when the hook does not override. Nothing is cached: every read goes
' back to the lookup, or returns a fixed sample in design mode. Under default rules, Normal view
' mode hides empty, zero or missing values, and other view modes show every field.
Imports System.Threading

Imports Microsoft.VisualBasic.CompilerServices

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class StudyMemberViewModel
    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Debtor_LastPaymentReminder Visibility"
    ''' <summary>
    ''' Visibility of the Debtor_LastPaymentReminder control.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastPaymentReminder_Visible] As Boolean
        Get
            ' The user-code hook decides first. A hide or show answer is final, and only
            ' useDefaultRules falls through to the built-in rule. Any other enum value reaches
            ' Case Else and hides the control, so a new CheckVisibilityEnum member hides every
            ' field in this file until it is handled.
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    ' Outside Normal view mode the control is always shown. In Normal mode it is
                    ' shown only when Debtor_LastPaymentReminder holds a value.
                    If ViewMode = ViewModeEnum.Normal Then
                        If Me.Debtor_LastPaymentReminder Is Nothing Then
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
#End Region

#Region "Debtor_OutstandingBalance Properties"
    ''' <summary>
    ''' The attribute pairs this property with the tblDebtor and OutstandingBalance names. There is
    ''' no setter, so the value only ever comes from the lookup or the design-time sample.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property [Debtor_OutstandingBalance] As Decimal
        Get
            ' In the designer there is no lookup to read, so a fixed 1 is returned. Because it is
            ' nonzero, the _Visible property below also reports True under default rules.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Each get reads the current lookup again, so the result follows whatever
            ' Debtor_DebtorLK holds at that moment.
            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' Returning Nothing from a Decimal property yields 0. A missing lookup therefore
                ' looks the same as a zero balance, and both hide the field in Normal mode.
                Return Nothing
            End If

            Return viewModel.OutstandingBalance
        End Get
    End Property

    Public ReadOnly Property [Debtor_OutstandingBalance_Formatted] As String
        Get
            Dim value$ = ""
            ' The hook may supply its own text through value. When it reports an override, that
            ' text is returned untouched and no currency formatting is applied.
            Dim isOverridden As Boolean = Me.UserGetFormattedValue("Debtor_OutstandingBalance", value$)

            If Not isOverridden Then
                ' No format provider is passed, so the c specifier uses the thread's current
                ' culture, unlike the dates below, which pass the UI culture. For example, 1234.5
                ' becomes $1,234.50 under en-US, and a missing lookup shows the culture's zero
                ' amount rather than an empty string.
                value = String.Format("{0:c}", Me.Debtor_OutstandingBalance)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_OutstandingBalance_Label] As String
        Get
            Dim value As String = ""
            ' Labels follow the same override pattern. Without an override, the language table is
            ' queried with the OutstandingBalance key, and English text is supplied alongside the
            ' key.
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_OutstandingBalance", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_OutstandingBalance_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' A zero balance counts as empty. In Normal mode, a debtor owing nothing
                        ' and a view model with no linked debtor both hide the field.
                        If Me.Debtor_OutstandingBalance = 0 Then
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

#End Region
#Region "Debtor_ScheduledPayments Properties"
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property [Debtor_ScheduledPayments] As Decimal
        Get
            ' The designer sample of 1 keeps the field visible and gives the formatted text a
            ' non-zero amount to preview.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' As with the outstanding balance, Nothing becomes 0 for a Decimal, so having no
                ' linked debtor reads as zero scheduled payments.
                Return Nothing
            End If

            Return viewModel.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property [Debtor_ScheduledPayments_Formatted] As String
        Get
            Dim value$ = ""
            Dim isOverridden As Boolean = Me.UserGetFormattedValue("Debtor_ScheduledPayments", value$)

            If Not isOverridden Then
                ' Unless the hook overrides it, the formatted text is never empty, even for zero.
                ' Hiding a zero amount is left entirely to the _Visible property.
                value = String.Format("{0:c}", Me.Debtor_ScheduledPayments)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_ScheduledPayments_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_ScheduledPayments", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_ScheduledPayments_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' This uses the same zero-means-empty rule as the outstanding balance. In
                        ' any view mode other than Normal, the field is shown even when the value
                        ' is zero.
                        If Me.Debtor_ScheduledPayments = 0 Then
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

#End Region
#Region "Debtor_LastInvoiceDate Properties"
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property [Debtor_LastInvoiceDate] As Date?
        Get
            ' The string literal is turned into a Date by VB's implicit conversion, which compiles
            ' only with Option Strict off. It gives the designer a non-empty date, so the field
            ' shows.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' For a Date?, Nothing means no value. The _Formatted property turns that into an
                ' empty string, and the _Visible property turns it into hidden in Normal mode.
                Return Nothing
            End If

            Return viewModel.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastInvoiceDate_Formatted] As String
        Get
            Dim value$ = ""
            Dim isOverridden As Boolean = Me.UserGetFormattedValue("Debtor_LastInvoiceDate", value$)

            If Not isOverridden Then
                ' Only a real date is formatted. Without one, value keeps the empty string it was
                ' initialised with.
                If Me.Debtor_LastInvoiceDate.HasValue Then
                    ' Month abbreviations come from the UI culture rather than the formatting
                    ' culture, so they follow the display language. For example, 1 January 2000
                    ' becomes 01-Jan-00 under en-US; the two-digit year drops the century.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastInvoiceDate_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_LastInvoiceDate", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_LastInvoiceDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' Is Nothing on a Date? tests for a missing value. A null date on the
                        ' lookup and an absent lookup both hide the field in Normal mode.
                        If Me.Debtor_LastInvoiceDate Is Nothing Then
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

#End Region
#Region "Debtor_LastPaymentDate Properties"
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property [Debtor_LastPaymentDate] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is the same design-time sample date as the last invoice date, and it relies
                ' on the same implicit string-to-date conversion.
                Return "01-Jan-2000"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            ' The value is passed through unchanged, so a null LastPaymentDate on the lookup ends
            ' up as an empty formatted string and a hidden field in Normal mode.
            Return viewModel.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastPaymentDate_Formatted] As String
        Get
            Dim value$ = ""
            Dim isOverridden As Boolean = Me.UserGetFormattedValue("Debtor_LastPaymentDate", value$)

            If Not isOverridden Then
                If Me.Debtor_LastPaymentDate.HasValue Then
                    ' This uses the same UI-culture dd-MMM-yy pattern as the invoice date.
                    ' Changing one pattern without the other would show the two dates in different
                    ' styles side by side.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastPaymentDate_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_LastPaymentDate", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_LastPaymentDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' A missing payment date hides the field only in Normal mode; every other
                        ' view mode still shows it.
                        If Me.Debtor_LastPaymentDate Is Nothing Then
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

#End Region
#Region "Debtor_LastCardPaymentStatus Properties"
    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes that the _Formatted property decodes.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus] As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sample E decodes to Card Expired, so a preview shows real status
                ' text.
                Return "E"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Formatted] As String
        Get
            Dim value$ = ""
            Dim isOverridden As Boolean = Me.UserGetFormattedValue("Debtor_LastCardPaymentStatus", value$)

            If Not isOverridden Then
                ' A null code, including the Nothing returned when there is no lookup, formats as
                ' an empty string.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    value = ""
                Else
                    ' Each known letter maps to fixed English text. Unlike the labels, these texts
                    ' are not passed through XperiosLanguage, so they read the same in every
                    ' culture. Any other code, including an empty string, falls to Case Else and
                    ' formats as empty rather than failing.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E"
                            value = "Card Expired"
                        Case "F"
                            value = "Failed"
                        Case "P"
                            value = "Pending"
                        Case "S"
                            value = "Successful"
                        Case "X"
                            value = "Error In Process"
                        Case Else
                            value = ""
                    End Select
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' VB's = operator treats Nothing as equal to an empty string, so a null
                        ' code and an empty code both hide the field without a separate null
                        ' check. An unrecognised non-empty code still counts as present, so the
                        ' field shows with blank formatted text.
                        If Me.Debtor_LastCardPaymentStatus = "" Then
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
    ''' Under default rules this flag is always True, whatever the view mode or current status code.
    ''' Only a hide answer from the hook for the Debtor_LastCardPaymentStatus_CardExpired key can
    ''' turn it off.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_CardExpired_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This has the same always-visible default as the CardExpired flag. Its hook key ends in
    ''' _Failed, matching the F code.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Failed_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This has the same always-visible default. Its hook key ends in _Pending, matching the P
    ''' code.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Pending_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This has the same always-visible default. Its hook key ends in _Successful, matching the S
    ''' code.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_Successful_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This has the same always-visible default. Its hook key ends in _ErrorInProcess, matching the
    ''' X code, whose formatted text is Error In Process.
    ''' </summary>
    Public ReadOnly Property [Debtor_LastCardPaymentStatus_ErrorInProcess_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ContactName Properties"
    ''' <summary>
    ''' The contact fields name tblContact in their attribute, but they are read from the same
    ''' Debtor_DebtorLK lookup as the debtor fields above.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property [Debtor_ContactName] As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parenthesised placeholder gives the designer non-empty text, so the default
                ' rules also treat the field as visible.
                Return "(ContactName Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' Nothing here compares equal to an empty string in the _Visible property, so
                ' having no linked debtor hides the name in Normal mode.
                Return Nothing
            End If

            Return viewModel.ContactName
        End Get
    End Property

    Public ReadOnly Property [Debtor_ContactName_Label] As String
        Get
            Dim value As String = ""
            ' The hook key uses the full Debtor_ContactName property name, while the language key
            ' below drops the Debtor_ prefix.
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_ContactName", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_ContactName_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' This uses the same Nothing-equals-empty comparison as the card status: a
                        ' blank name and a missing lookup are treated alike.
                        If Me.Debtor_ContactName = "" Then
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
#End Region

#Region "Debtor_Individual Properties"
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property [Debtor_Individual] As Boolean
        Get
            ' Individual is a flag, so the designer and the no-lookup case both return False
            ' explicitly.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' An explicit False here gives the same result Nothing would for a Boolean, but it
                ' makes the no-debtor answer visible in the code.
                Return False
            End If

            Return viewModel.Individual
        End Get
    End Property

    Public ReadOnly Property [Debtor_Individual_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_Individual", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_Individual_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    ' False is a meaningful value for this flag, so default rules show it in every
                    ' view mode instead of hiding it when it is False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Debtor_ContactCategory Properties"
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property [Debtor_ContactCategory] As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                ' Returning Nothing from an Integer property gives 0, which the _Visible property
                ' treats as no category.
                Return Nothing
            End If

            Return viewModel.ContactCategory
        End Get
    End Property

    Public ReadOnly Property [Debtor_ContactCategory_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_ContactCategory", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property [Debtor_ContactCategory_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' Category 0 counts as unset. Any nonzero category, including the designer
                        ' sample 1, shows the field in Normal mode.
                        If Me.Debtor_ContactCategory = 0 Then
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

#End Region
#Region "Debtor_Title Properties"
    ''' <summary>
    ''' MaxLength:=10 appears only in the attribute; this getter neither trims nor checks the length
    ''' of what the lookup returns.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property [Debtor_Title] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.Title
        End Get
    End Property

    Public ReadOnly Property [Debtor_Title_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_Title", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_Title_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' A blank or null title hides the field in Normal mode, independently of
                        ' whether the first and last names are present.
                        If Me.Debtor_Title = "" Then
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

#End Region
#Region "Debtor_FirstName Properties"
    ''' <summary>
    ''' The attribute gives a MaxLength of 30 for the first name; the getter passes the lookup value
    ''' through as is.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property [Debtor_FirstName] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.FirstName
        End Get
    End Property

    Public ReadOnly Property [Debtor_FirstName_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_FirstName", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_FirstName_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' A null first name compares equal to an empty one, so both hide the field
                        ' in Normal mode.
                        If Me.Debtor_FirstName = "" Then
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

#End Region
#Region "Debtor_LastName Properties"
    ''' <summary>
    ''' The last name reads from the lookup in the same way as the first name, with the same
    ''' design-time placeholder style.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property [Debtor_LastName] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.LastName
        End Get
    End Property

    Public ReadOnly Property [Debtor_LastName_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_LastName", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_LastName_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' The last name is checked on its own, so a contact with only a first name
                        ' shows that field and hides this one in Normal mode.
                        If Me.Debtor_LastName = "" Then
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

#End Region
#Region "Debtor_AddressLine1 Properties"
    ''' <summary>
    ''' The attribute gives a MaxLength of 50 for the address lines and town; the getters apply no
    ''' length limit themselves.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property [Debtor_AddressLine1] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.AddressLine1
        End Get
    End Property

    Public ReadOnly Property [Debtor_AddressLine1_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_AddressLine1", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_AddressLine1_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' A blank first address line hides the field in Normal mode even if
                        ' AddressLine2 has content, because each line is tested separately.
                        If Me.Debtor_AddressLine1 = "" Then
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

#End Region
#Region "Debtor_AddressLine2 Properties"
    ''' <summary>
    ''' The second address line follows the same lookup read and placeholder pattern as the first
    ''' line.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property [Debtor_AddressLine2] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.AddressLine2
        End Get
    End Property

    Public ReadOnly Property [Debtor_AddressLine2_Label] As String
        Get
            Dim value As String = ""
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_AddressLine2", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property [Debtor_AddressLine2_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.hide
                    Return False
                Case CheckVisibilityEnum.show
                    Return True
                Case CheckVisibilityEnum.useDefaultRules
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' This line is tested independently of AddressLine1, so an address with
                        ' only a first line shows that line and hides this one in Normal mode.
                        If Me.Debtor_AddressLine2 = "" Then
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

#End Region
#Region "Debtor_Town Properties"
    ''' <summary>
    ''' The town is read from the same lookup; with no linked debtor, the getter returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property [Debtor_Town] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Dim viewModel As LKDebtorViewModel = Me.Debtor_DebtorLK
            If viewModel Is Nothing Then
                Return Nothing
            End If

            Return viewModel.Town
        End Get
    End Property

    Public ReadOnly Property [Debtor_Town_Label] As String
        Get
            Dim value As String = ""
            ' As with the other labels, the hook key is the full property name Debtor_Town, while
            ' the language key is the bare column name Town.
            Dim isOverridden As Boolean = Me.UserGetLabelDsc("Debtor_Town", value)

            If Not isOverridden Then
                value = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return value
        End Get
    End Property

#End Region
End Class
