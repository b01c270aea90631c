' Exposes a group member's debtor account and contact details as read-only, display-ready
' properties, each read through the Debtor_DebtorLK lookup view model. Most fields come as a set:
' the raw value, sometimes a _Formatted string, a _Label and a _Visible flag. Each of the last
' three first asks a user hook (UserGetFormattedValue, UserGetLabelDsc or
' UserCodeCheckVisibility), keyed by the property's name as a string, and uses built-in behaviour
' only when that hook declines. In design mode the raw values return fixed placeholders so layouts
' render without data. Nothing is cached here, so every read goes back to the lookup.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    ''' <summary>
    ''' Decides whether the gift aid agreement date is shown. The hook's answer wins outright, and
    ''' only a NotSpecified answer falls through to the built-in rule, which hides the date when it
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            ' The key is the property name as a string, so renaming the property without changing
            ' this literal means the visibility hook no longer matches this field.
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' Only Standalone view mode hides empty fields; a date of Nothing there
                    ' returns False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        If Debtor_GiftAidAgreementDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Any view mode other than Standalone shows the field even when it holds
                        ' no value.
                        Return True
                    End If
                ' An enum value other than Hide, Show or NotSpecified hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column that back this field. The value itself is read
    ''' through the debtor lookup, not loaded here.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            ' In the designer there is no lookup to read, so a fixed placeholder is returned
            ' instead. VB converts the string literal implicitly to the Date? return type.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' The lookup is read into a local once, so the null check and the read use the same
            ' instance.
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' With no lookup the date is Nothing. The _Formatted property then yields an empty
                ' string, and the _Visible property hides the field in Standalone mode.
                Return Nothing
            End If
            Return lk.LastPaymentReminder
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim temp As String = ""
            ' A user formatter gets the first say. Temp is returned only when the hook reports
            ' True, so a declining hook's output is ignored.
            If UserGetFormattedValue("Debtor_LastPaymentReminder", temp) Then
                Return temp
            End If
            If Me.Debtor_LastPaymentReminder Is Nothing Then
                Return ""
            Else
                ' Formats as a two-digit day, the month name abbreviated by the current UI
                ' culture, and a two-digit year, so the month text follows the user's interface
                ' language.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from the user hook when it supplies one; otherwise a translated string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentReminder", temp) Then
                Return temp
            End If
            ' The first argument is the language lookup key and the second is the English text
            ' used when no translation exists for that key.
            Return XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
        End Get
    End Property

    ''' <summary>
    ''' Same rules as the other date fields: the hook decides first, and under NotSpecified
    ''' Standalone mode hides a Nothing date while other modes always show it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        If Debtor_LastPaymentReminder Is Nothing Then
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
    ''' Balance as a Decimal. The placeholder 1 in design mode lets currency formatting appear in
    ''' the designer.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' A missing lookup reads as 0, which callers cannot tell apart from a real zero
                ' balance.
                Return 0
            End If
            Return lk.OutstandingBalance
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim temp As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", temp) Then
                Return temp
            End If
            ' No format provider is passed, so {0:c} uses the thread's current culture, not the UI
            ' culture used for dates. For example, 1234.5 renders as £1,234.50 under en-GB.
            Return String.Format("{0:c}", Me.Debtor_OutstandingBalance)
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_OutstandingBalance", temp) Then
                Return temp
            End If
            ' Key "OutstandingBalance" with English fallback; a label supplied by the user hook
            ' takes precedence.
            Return XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' Only an exact zero hides the balance in Standalone mode. A credit such
                        ' as -25.00 is non-zero and stays visible, as does a missing lookup's 0
                        ' being hidden like a settled account.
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
    ''' Scheduled payment total, read from the lookup like the balance, with 1 in design mode and 0
    ''' when no lookup is present.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return 0
            End If
            Return lk.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim temp As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", temp) Then
                Return temp
            End If
            ' Uses the current-culture currency format, so the symbol and separators follow the
            ' thread culture. For example, 50 becomes £50.00 under en-GB.
            Return String.Format("{0:c}", Me.Debtor_ScheduledPayments)
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_ScheduledPayments", temp) Then
                Return temp
            End If
            ' Fallback label text used only when the user hook declines.
            Return XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' In Standalone mode a total of 0 hides the field, which also covers a
                        ' missing lookup. Any other value, including negatives, shows it.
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
    ''' Last invoice date from the lookup. It is Nothing when the lookup is absent and carries the
    ''' same fixed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim temp As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", temp) Then
                Return temp
            End If
            ' The Nothing check comes before formatting so that an absent date gives an empty
            ' string rather than formatting a null.
            If Me.Debtor_LastInvoiceDate Is Nothing Then
                Return ""
            Else
                ' Same dd-MMM-yy pattern under the current UI culture as the other dates in this
                ' class.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_LastInvoiceDate", temp) Then
                Return temp
            End If
            ' Key "LastInvoiceDate"; the second argument is the untranslated fallback.
            Return XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' In Standalone mode a missing invoice date hides the field; other view
                        ' modes show it anyway.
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
    ''' Last payment date; the same lookup read, null handling and design placeholder as the other
    ''' Date? fields.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim temp As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", temp) Then
                Return temp
            End If
            ' An absent date short-circuits to an empty string before String.Format runs.
            If Me.Debtor_LastPaymentDate Is Nothing Then
                Return ""
            Else
                ' Culture-aware dd-MMM-yy output, so month abbreviations follow the UI language.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentDate", temp) Then
                Return temp
            End If
            ' Fallback label for the last payment date.
            Return XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' The Standalone rule hides the date when Nothing; a user hook answer of
                        ' Show or Hide overrides this.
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
    ''' A single-character status code (MaxLength 1); _Formatted turns it into display text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" is used in the designer, so the formatted view shows the Card Expired
                ' caption at design time.
                Return "E"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' vbNullString is Nothing, so a missing lookup gives Nothing rather than an empty
                ' string.
                Return vbNullString
            End If
            Return lk.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim temp As String = ""
            ' A user formatter can replace the whole code-to-text mapping below.
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", temp) Then
                Return temp
            End If
            ' Guards the Nothing case before the Select so that a missing lookup yields an empty
            ' caption.
            If Debtor_LastCardPaymentStatus Is Nothing Then
                Return ""
            End If
            ' Maps each known one-letter code to a fixed English caption. These captions do not go
            ' through XperiosLanguage as the labels do.
            Select Case Debtor_LastCardPaymentStatus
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
                ' Any code outside E, F, P, S and X formats as an empty string.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", temp) Then
                Return temp
            End If
            ' The label is translated under key "LastCardPaymentStatus"; the captions above stay
            ' as written.
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' The VB string = operator treats Nothing as equal to "", so a missing
                        ' lookup hides the field in Standalone mode. An unmapped non-empty code
                        ' such as "Z" still counts as present and is shown, with empty formatted
                        ' text.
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
    ''' Visibility of the Card Expired option on its own. Under NotSpecified it shows in every view
    ''' mode and does not look at the current status value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            ' Keyed by field name plus option suffix, so a user hook can hide single status
            ' options independently of the status field itself.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Failed option. Hide and Show from the hook are honoured; otherwise it is
    ''' shown unconditionally.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Pending option. This uses the same hook-first rule, with no view-mode or
    ''' value check under NotSpecified.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Successful option. The hook key ends in "_Successful", matching the
    ''' property name suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Error In Process option. Its key suffix is "_ErrorInProcess", while the
    ''' caption has spaces.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact name from the lookup (MaxLength 100). This field has no _Formatted property, so the
    ''' raw string is what gets displayed.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' Nothing when there is no lookup. The visibility check below treats this the same
                ' as an empty name.
                Return vbNullString
            End If
            Return lk.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactName", temp) Then
                Return temp
            End If
            ' Key "ContactName"; the English fallback is used only without a translation or a user
            ' label.
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' Nothing and "" both compare equal to "" here, so an absent lookup and a
                        ' blank name both hide the field in Standalone mode.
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
    ''' Boolean flag from the contact. Design mode and a missing lookup both give False, so the two
    ''' are indistinguishable from a real False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.Individual
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_Individual", temp) Then
                Return temp
            End If
            ' The key and the fallback text are the same word.
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' This Standalone branch performs no check, so NotSpecified returns True in
                    ' every view mode. A False flag still shows, because a Boolean has no empty
                    ' state to hide on.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer category from the contact, with 1 in design mode and 0 when no lookup exists.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return 0
            End If
            Return lk.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactCategory", temp) Then
                Return temp
            End If
            ' Fallback label for the category; a user label replaces it when supplied.
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' In Standalone mode category 0 is treated as unset and hidden; any other
                        ' number, such as 3, is shown.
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
    ''' Title string (MaxLength 10). It follows the same read pattern as the other contact strings
    ''' and shows a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_Title", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' A title that is blank or Nothing hides the field in Standalone mode.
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
    ''' First name (MaxLength 30), read through the same lookup instance as the other debtor fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_FirstName", temp) Then
                Return temp
            End If
            ' Translated label under key "FirstName", falling back to the English text.
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' The Standalone rule hides a blank or missing first name; other modes
                        ' always show it.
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
    ''' Last name (MaxLength 30). It returns Nothing without a lookup and a bracketed placeholder in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_LastName", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' The string comparison again treats Nothing as empty, so both cases hide
                        ' the field in Standalone mode.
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
    ''' First address line (MaxLength 50) from the contact record behind the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine1", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' A blank first address line is hidden in Standalone mode. This rule is
                        ' separate from the second line's, so either line can show alone.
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
    ''' Second address line (MaxLength 50). It is often empty, and then it hides in Standalone mode
    ''' under the rule below.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine2", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' An empty second address line returns False here; other view modes keep
                        ' it visible as an empty field.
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
    ''' Town (MaxLength 50), read through the lookup with a design-time placeholder.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_Town", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' A blank or missing town is hidden in Standalone mode unless the user
                        ' hook forces Show.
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
    ''' County (MaxLength 50). It has the same lookup, null and placeholder handling as the other
    ''' address fields.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim temp As String = ""
            If Me.UserGetLabelDsc("Debtor_County", temp) Then
                Return temp
            End If
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standalone Then
                        ' In Standalone mode an empty county is hidden; a user hook answer of Hide
                        ' hides it in any mode.
                        If Debtor_County = "" Then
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
    ''' Post code (MaxLength 10), the last contact field in this part of the class.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            ' Design mode returns a bracketed placeholder so bound controls show text without a
            ' live lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' The lookup is read once and checked for Nothing before its PostCode member is
            ' touched; without a lookup the result is Nothing.
            Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return vbNullString
            End If
            Return lk.PostCode
        End Get
    End Property


End Class
