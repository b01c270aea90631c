' Exposes read-only display properties for the debtor and contact fields reached through
' Debtor_DebtorLK. Each field gets up to four faces: the raw value, a _Formatted string, a _Label
' caption and a _Visible flag. Every face first asks a user-code hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility), keyed by the field's property name, and uses
' built-in logic only when the hook declines or reports Notspecified. The fallbacks read the value
' property again, so design-mode samples and missing-lookup defaults flow straight into formatting
' and visibility. No state is kept: each getter recomputes on every read from the current
' Debtor_DebtorLK and ViewMode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.UI
Imports VelneNor.SDKCore

Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' Resolves visibility in three tiers. An explicit Hide or Show from the user-code hook wins
    ''' outright. For Notspecified, Normal view mode shows the field only when it has a value, and
    ''' any other view mode always shows it. Every other _Visible property in this class with a
    ''' value test follows the same shape.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix. It matches the key that
            ' the field's label and format hooks receive, so one user-code rule set can address
            ' all faces of the field by a single name.
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Normal mode hides empty fields. Any other ViewMode falls to the Else
                    ' branch and shows the field even when it holds no value.
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' Visual Basic's = Nothing compares against the type's default value. For
                        ' a string this is also true for an empty string, and for a number it is
                        ' true for zero, so those count as absent here.
                        If Debtor_DDSubmittedAmount = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value outside the three handled members; such a
            ' field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute tags this property with the table and column it presents.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            ' In design mode no lookup object is consulted, and a fixed sample date is returned so
            ' a designer preview has something to format and show.
            If Bootstrapper.IsDesignMode Then
                ' The string literal is turned into a Date by Visual Basic's implicit conversion
                ' before it is wrapped in the nullable return type.
                Return "01-Jan-2000"
            End If
            ' The null-conditional operator yields Nothing when Debtor_DebtorLK is Nothing, so a
            ' missing lookup reads as no date rather than throwing.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim val As String = ""
            ' The hook fills val by reference. When it returns True, its text is used as is, even
            ' an empty string, and the default formatting below is skipped.
            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", val) Then
                If Debtor_DDSubmittedDate IsNot Nothing Then
                    ' Formats with the current UI culture's month names. For example, 5 March 2024
                    ' under an English UI culture gives "05-Mar-24". A Nothing date leaves val as
                    ' "".
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            ' Starts empty so that a hook that returns True without assigning still yields a
            ' defined string.
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", val) Then
                ' Looks up localized caption text by key, passing the English caption along with
                ' it.
                val = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' The test uses Is Nothing because the property is a nullable Date. Any
                        ' real date, including the design-mode sample, makes the field visible in
                        ' Normal mode.
                        If Debtor_DDSubmittedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' Same design-time sample as the other date fields.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Returns Nothing when either the lookup object or its date is absent.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", val) Then
                If Debtor_GiftAidAgreementDate IsNot Nothing Then
                    ' Same culture-aware "dd-MMM-yy" pattern as the other dates, so all date
                    ' columns in this class render alike.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", val) Then
                ' The key passed to the language lookup is the bare column name, without the
                ' Debtor_ prefix that the hooks use.
                val = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' A missing lookup gives Nothing here, so in Normal mode the field
                        ' disappears rather than showing a blank date.
                        If Debtor_GiftAidAgreementDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Delegates to the lookup's LastPaymentReminder value; Nothing propagates when the
            ' lookup is unset.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", val) Then
                If Debtor_LastPaymentReminder IsNot Nothing Then
                    ' Skipped entirely for a Nothing date, so the formatted text stays "" instead
                    ' of a formatted default date.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", val) Then
                val = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' In Normal mode, hidden while no reminder date exists. In other modes it
                        ' is shown regardless.
                        If Debtor_LastPaymentReminder Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The value type is a non-nullable Decimal, unlike the date fields, so "no value" cannot be
    ''' represented separately from zero.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is 1, a non-zero value, so the previewed field is
                ' formatted and visible in Normal mode.
                Return 1
            End If
            ' If(x, Nothing) turns a missing lookup into Nothing, which converts to 0D on return.
            ' A debtor without a lookup therefore reads as a zero balance.
            Return If(Debtor_DebtorLK?.OutstandingBalance, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_OutstandingBalance", val) Then
                ' "{0:c}" formats as currency with the thread's current culture, not the UI
                ' culture used for dates. For example, 1234.5 under en-GB gives "£1,234.50", and a
                ' missing lookup gives "£0.00".
                val = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_OutstandingBalance", val) Then
                val = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' Because = Nothing means = 0 for a Decimal, a balance of exactly zero is
                        ' hidden in Normal mode, for example 0.00 hidden and 12.50 shown.
                        If Debtor_OutstandingBalance = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Like the balance, a missing lookup yields 0 here, indistinguishable from a real zero
            ' total.
            Return If(Debtor_DebtorLK?.ScheduledPayments, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", val) Then
                ' No null check is needed before formatting, since a Decimal always has a value.
                ' Zero prints as the culture's zero currency amount.
                val = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", val) Then
                val = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' A zero scheduled total hides the field in Normal mode, whether it is
                        ' stored as zero or comes from a missing lookup.
                        If Debtor_ScheduledPayments = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Nullable date read through the lookup; Nothing when the lookup or the date is
            ' absent.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", val) Then
                If Debtor_LastInvoiceDate IsNot Nothing Then
                    ' Culture-aware "dd-MMM-yy" as elsewhere, for example 31 December 2023 giving
                    ' "31-Dec-23" under an English UI culture.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", val) Then
                val = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' Hidden in Normal mode until an invoice date exists.
                        If Debtor_LastInvoiceDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Nothing when the lookup is unset or no payment date is stored.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", val) Then
                If Debtor_LastPaymentDate IsNot Nothing Then
                    ' Formatted only when a date exists; otherwise the result is "".
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", val) Then
                val = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' Hidden in Normal mode while no payment date exists.
                        If Debtor_LastPaymentDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 marks the column as a single-character status code, decoded into text by the
    ''' _Formatted property below.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" is one of the codes decoded below, so a designer preview shows "Card
                ' Expired".
                Return "E"
            End If
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", val) Then
                ' Maps each one-letter code to its display text. Visual Basic string Select Case
                ' uses =, so Case Nothing also catches an empty string. Any code outside E, F, P,
                ' S and X, such as "Z", also formats as "".
                Select Case Debtor_LastCardPaymentStatus
                    Case Nothing
                        val = ""
                    Case "E"
                        val = "Card Expired"
                    Case "F"
                        val = "Failed"
                    Case "P"
                        val = "Pending"
                    Case "S"
                        val = "Successful"
                    Case "X"
                        val = "Error In Process"
                    Case Else
                        val = ""
                End Select
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", val) Then
                val = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' = "" is true for both Nothing and an empty string. An unrecognised code
                        ' such as "Z" is non-empty, so the field shows in Normal mode even though
                        ' its formatted text is "".
                        If Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Governs one option of the status list, named after the text for code "E". This option has no
    ''' value test and ignores ViewMode, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the option behind code "F": only an explicit Hide from the hook removes it.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the option behind code "P".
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the option behind code "S".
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the option behind code "X"; the hook key uses the option text with spaces
    ''' removed.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names a contact table, yet the value is still read through the same
    ''' Debtor_DebtorLK object as the debtor columns above.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder names its column, so previews show which field each
                ' box holds.
                Return "(ContactName Value)"
            End If
            ' Nothing when the lookup is unset; the visibility test below treats this the same as
            ' an empty name.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", val) Then
                val = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' String = Nothing is true for both Nothing and "", so a blank contact
                        ' name is hidden in Normal mode.
                        If Debtor_ContactName = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A plain Boolean, so an unset lookup cannot be told apart from a stored False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' If(x, Nothing) converts a missing lookup to False on return.
            Return If(Debtor_DebtorLK?.Individual, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", val) Then
                val = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return val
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
                    ' Both branches return True, so without a hook decision this field is visible
                    ' in every view mode, whatever its value.
                    If ViewMode = ModelDisplayMode.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An Integer column; a missing lookup and a stored 0 read the same.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A missing lookup becomes 0 through the Nothing-to-Integer conversion.
            Return If(Debtor_DebtorLK?.ContactCategory, Nothing)
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", val) Then
                val = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' = Nothing means = 0 here, so category 0 is hidden in Normal mode and
                        ' category 3, for example, is shown.
                        If Debtor_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 10 in the attribute is the column's declared limit; the getter itself does not
    ''' trim or check length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            ' Nothing when the lookup is unset.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_Title", val) Then
                val = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' A Nothing or empty title is hidden in Normal mode.
                        If Debtor_Title = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute declares a 30-character limit for the first-name column.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", val) Then
                val = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' An empty or missing first name hides the field in Normal mode only.
                        If Debtor_FirstName = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute declares the same 30-character limit for the last-name column.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", val) Then
                val = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' As with the first name, only Normal mode hides a blank value.
                        If Debtor_LastName = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The first address line, with a 50-character limit declared on the column.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", val) Then
                val = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return val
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
                    If ViewMode = ModelDisplayMode.Normal Then
                        ' A blank first address line is hidden in Normal mode and shown in other
                        ' modes.
                        If Debtor_AddressLine1 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The second address line, read the same way as the first, with a placeholder in design mode
    ''' and Nothing when the lookup is unset.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

End Class
