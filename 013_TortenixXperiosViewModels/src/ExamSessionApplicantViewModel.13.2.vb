' Presents a debtor's account and contact columns as read-only display properties on the
' exam-session applicant view model. Every column value is read through the Debtor_DebtorLK
' lookup, or replaced by a fixed placeholder when Bootstrapper.IsDesignMode is set. Each column
' has companion _Formatted, _Label and _Visible properties. Each companion first asks an
' overridable hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility, keyed by
' NameOf the column) and only falls back to built-in formatting, XperiosLanguage text or the
' standard visibility rule when the hook declines. The companions call the value getter again on
' every read, so they always reflect the current lookup rather than a cached copy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Data Columns"

    ''' <summary>
    ''' Display text for the last payment reminder date. A user hook gets the first chance to supply
    ''' it; otherwise a non-Nothing date is shown as day-month-year, and Nothing is shown as an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            ' Starts empty so that a Nothing date, with no hook override, comes back as "" rather
            ' than Nothing.
            Dim __Value As String = ""
            ' When the hook returns True, whatever __Value holds after the call is returned as is
            ' and the default date formatting is skipped entirely.
            If Not UserGetFormattedValue(NameOf(Debtor_LastPaymentReminder), __Value) Then
                If Debtor_LastPaymentReminder IsNot Nothing Then
                    ' Formats with the UI culture of the calling thread, so month names follow the
                    ' UI language; for example, 1 January 2000 becomes "01-Jan-00" under an
                    ' English UI culture.
                    __Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption for the reminder column. A user hook may supply it, else the localized string for
    ''' key "LastPaymentReminder" is used, with "Last Payment Reminder" as the fallback text passed
    ''' to XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastPaymentReminder), __value) Then
                __value = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the reminder column. The hook result is checked first: IsFalse and IsTrue
    ''' force the answer, and DoStandardCheck applies the built-in rule below.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastPaymentReminder))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    ' The built-in rule hides the field only while ViewMode is DesignMode and the
                    ' value is Nothing; in every other view mode it is always shown. ViewMode is
                    ' the instance's own setting and is separate from the global
                    ' Bootstrapper.IsDesignMode flag that the value getters consult.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        If Debtor_LastPaymentReminder Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Binds the property to the OutstandingBalance column of tblDebtor for the editor tooling; the
    ''' property has no setter, so it is display-only here.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' In designer mode a non-zero placeholder of 1 is returned, so the zero test in the
            ' visibility rule keeps the field on screen while a layout is being designed.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Reads the balance from the linked debtor through a null-conditional access, so
                ' the lookup object is resolved again on each read.
                Return Debtor_DebtorLK?.OutstandingBalance
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the outstanding balance, unless the formatting hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim __Value As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_OutstandingBalance), __Value) Then
                ' The "c" currency format in an interpolated string uses the thread's current
                ' culture, not the UI culture used for the date columns; for example, 1234.5
                ' becomes "$1,234.50" under en-US and "£1,234.50" under en-GB.
                __Value = $"{Debtor_OutstandingBalance:c}"
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption for the balance, from the label hook or the "OutstandingBalance" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_OutstandingBalance), __value) Then
                __value = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the balance, following the same hook-then-standard pattern as the other
    ''' columns.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_OutstandingBalance))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        ' For a Decimal, zero is treated as the empty value, so a genuinely zero
                        ' balance is also hidden while ViewMode is DesignMode.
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
    ''' Binds to the ScheduledPayments column of tblDebtor; the getter follows the same
    ''' design-placeholder-or-lookup pattern as the outstanding balance.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' A placeholder of 1 keeps the design-time view from hiding the field through the zero
            ' check.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Debtor_DebtorLK?.ScheduledPayments
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text for scheduled payments; it uses the current culture, so 250 shows as "$250.00"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim __Value As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_ScheduledPayments), __Value) Then
                __Value = $"{Debtor_ScheduledPayments:c}"
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "ScheduledPayments" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_ScheduledPayments), __value) Then
                __value = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for scheduled payments; the value is hidden only when ViewMode is DesignMode and
    ''' the amount is 0.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_ScheduledPayments))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' Binds to the LastInvoiceDate column of tblDebtor. The type is nullable, so a debtor with no
    ''' invoice, or a missing lookup, yields Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder string is parsed by CDate under the current culture, giving 1
                ' January 2000 as sample data for the designer.
                Return CDate("01-Jan-2000")
            Else
                ' Null-conditional access returns Nothing when Debtor_DebtorLK is not set, which
                ' the formatter and visibility rule both treat as empty.
                Return Debtor_DebtorLK?.LastInvoiceDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the last invoice date; a Nothing date gives "" unless the hook overrides.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim __Value As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_LastInvoiceDate), __Value) Then
                If Debtor_LastInvoiceDate IsNot Nothing Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as the reminder date, so a
                    ' date of 15 March 2024 reads "15-Mar-24" under an English UI culture.
                    __Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "LastInvoiceDate" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastInvoiceDate), __value) Then
                __value = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last invoice date, decided by the hook first and then by the standard
    ''' rule.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastInvoiceDate))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        ' A Nothing date counts as empty and hides the field in the design view
                        ' mode.
                        If Debtor_LastInvoiceDate Is Nothing Then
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
    ''' Binds to the LastPaymentDate column of tblDebtor, as a nullable date read through the debtor
    ''' lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder date, parsed the same way as the invoice date placeholder.
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.LastPaymentDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the last payment date: the hook result, else dd-MMM-yy under the UI
    ''' culture, else "" for Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim __Value As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_LastPaymentDate), __Value) Then
                If Debtor_LastPaymentDate IsNot Nothing Then
                    __Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "LastPaymentDate" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastPaymentDate), __value) Then
                __value = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last payment date; the standard rule hides it only for a Nothing date in
    ''' the design view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastPaymentDate))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        If Debtor_LastPaymentDate Is Nothing Then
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
    ''' A one-character status code from tblDebtor (MaxLength 1); the _Formatted property turns the
    ''' code into readable text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" is used as the designer sample, which the formatter shows as "Card Expired",
                ' so the designer displays real-looking text.
                Return "E"
            Else
                Return Debtor_DebtorLK?.LastCardPaymentStatus
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the status code to display text unless the formatting hook supplies its own value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim __Value As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_LastCardPaymentStatus), __Value) Then
                ' A Nothing code, which also results from a missing lookup, gives an empty string.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    __Value = ""
                Else
                    ' The code-to-text table is fixed in this getter and its texts are not passed
                    ' through XperiosLanguage, unlike the captions; adding a status means adding a
                    ' Case here.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E"
                            __Value = "Card Expired"
                        Case "F"
                            __Value = "Failed"
                        Case "P"
                            __Value = "Pending"
                        Case "S"
                            __Value = "Successful"
                        Case "X"
                            __Value = "Error In Process"
                        ' Any code outside E, F, P, S and X shows as an empty string rather than
                        ' the raw code.
                        Case Else
                            __Value = ""
                    End Select
                End If
            End If
            Return __Value
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "LastCardPaymentStatus" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastCardPaymentStatus), __value) Then
                __value = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the raw status field, using the hook and then the standard rule.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        ' VB string equality treats Nothing as equal to "", so both a missing code
                        ' and an empty code hide the field in the design view mode.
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
    ''' Visibility for the "Card Expired" status element, keyed by its own member name so the hook
    ''' can control it separately from the status field. The standard check always shows it and does
    ''' not look at the current status code.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus_CardExpired))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Failed" status element; the hook decides, and the standard check always
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus_Failed))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Pending" status element, following the same hook-only pattern as the
    ''' other status elements.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus_Pending))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Successful" status element; without a hook override it is always
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus_Successful))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Error In Process" status element. Like the other four status elements,
    ''' it is hidden only when the hook says IsFalse or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus_ErrorInProcess))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Although the attribute names tblContact, the value still comes from the debtor lookup;
    ''' MaxLength 100 is the limit recorded for editing.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text is non-empty, so the design-time visibility check keeps the
                ' field visible.
                Return "(ContactName Value)"
            Else
                Return Debtor_DebtorLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "ContactName" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_ContactName), __value) Then
                __value = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact name, following the same hook-then-standard pattern.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_ContactName))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        ' Nothing or "" both count as empty here, because of VB string comparison,
                        ' and hide the field in the design view mode.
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
    ''' Boolean contact flag read from the debtor lookup; the designer placeholder is False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Debtor_DebtorLK?.Individual
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "Individual" language string, which is also its
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_Individual), __value) Then
                __value = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Individual flag. A Boolean has no empty state, so the standard rule never
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_Individual))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    ' Both ViewMode branches return True, so the result under DoStandardCheck does
                    ' not depend on the view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DesignMode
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
    ''' Integer category from the contact data, read through the debtor lookup; the designer
    ''' placeholder 1 is non-zero, so the field stays visible at design time.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Debtor_DebtorLK?.ContactCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "ContactCategory" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_ContactCategory), __value) Then
                __value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact category, decided by the hook and then the standard rule.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_ContactCategory))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
                        ' Category 0 is treated as empty and hides the field in the design view
                        ' mode.
                        If Debtor_ContactCategory = 0 Then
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
    ''' Contact title, read through the debtor lookup, with MaxLength 10 recorded for editing.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return Debtor_DebtorLK?.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "Title" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_Title), __value) Then
                __value = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the title; a Nothing or empty title hides it in the design view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_Title))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' Contact first name, read through the debtor lookup, with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Debtor_DebtorLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "FirstName" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_FirstName), __value) Then
                __value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first name, following the same empty-string rule as the other text
    ''' columns.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_FirstName))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' Contact last name, read through the debtor lookup, with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return Debtor_DebtorLK?.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "LastName" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastName), __value) Then
                __value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last name; it is hidden only when ViewMode is DesignMode and the name is
    ''' empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_LastName))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' First address line, read through the debtor lookup, with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Debtor_DebtorLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_AddressLine1), __value) Then
                __value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first address line, decided by the hook and then the standard rule.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_AddressLine1))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' Second address line, read through the debtor lookup, with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Debtor_DebtorLK?.AddressLine2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the label hook, or from the "AddressLine2" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_AddressLine2), __value) Then
                __value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return __value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second address line. An empty second line is common, so in the design
    ''' view mode this field is hidden for many debtors.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Dim __UserCodeCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Debtor_AddressLine2))
            Select Case __UserCodeCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DoStandardCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DesignMode Then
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
    ''' Town, read through the debtor lookup, with MaxLength 50 and a non-empty designer
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return Debtor_DebtorLK?.Town
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the town, from the label hook or from the "Town" language string.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim __value As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_Town), __value) Then
                __value = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return __value
        End Get
    End Property


#End Region

End Class
