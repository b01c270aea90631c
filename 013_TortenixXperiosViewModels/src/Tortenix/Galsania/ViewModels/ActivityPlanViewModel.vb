' Exposes a debtor's balances, payment dates, last card payment status and contact details as
' read-only, display-ready properties on the activity plan view model, all read from the object in
' Debtor_DebtorLK. Most values come in a group of up to four properties: the raw value, a
' _Formatted string, a _Label caption and a _Visible flag. Each companion first asks a user hook
' keyed by the value property's name (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and falls back to built-in behaviour only when the hook declines. In
' design mode the value properties return fixed placeholders, so a designer sees non-empty,
' visible fields without loaded data.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.DataProxy

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the last payment reminder field is shown. An explicit Hide or Show from the
    ''' user hook wins outright. With no user rule, the field is hidden only in Normal view mode and
    ''' only when Debtor_LastPaymentReminder is Nothing. In any other view mode it is always shown.
    ''' Every later _Visible property follows this shape and changes only the emptiness test.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            ' The key passed is the value property's own name, so hook rules are keyed per field
            ' and must use these exact strings.
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The emptiness test applies only to Normal view mode, so other modes still
                    ' show empty fields.
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_LastPaymentReminder Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags the property with the tblDebtor table and OutstandingBalance column names.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' Returning 1 rather than 0 in design mode gets past the zero check in
            ' Debtor_OutstandingBalance_Visible, so the field is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When Debtor_DebtorLK is Nothing, the null-conditional read yields Nothing and the If
            ' falls back to 0D. A missing debtor therefore looks the same as a zero balance to the
            ' visibility test.
            Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Returns the text from UserGetFormattedValue when that hook reports True. Otherwise it
    ''' formats the balance as currency.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim sTxt As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", sTxt) = False Then
                ' The "c" format without a provider uses the thread's current culture. For
                ' example, 1234.5 under en-US gives "$1,234.50", and a missing debtor gives the
                ' culture's zero amount rather than an empty string.
                sTxt = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it reports True. Otherwise it is looked up by
    ''' language key, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", sTxt) = False Then
                ' The language key is the bare column name, not the Debtor_ prefixed name used for
                ' the user hooks.
                sTxt = GalsaniaLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/unspecified rules as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        ' Only exactly zero hides the field in Normal mode. A balance of -5 or
                        ' 0.01 is still shown, and so is zero in any other view mode.
                        If Debtor_OutstandingBalance = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags the property with the tblDebtor table and ScheduledPayments column names.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Falls back to 0D when no debtor is loaded, which the visibility check below then
            ' treats as empty.
            Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Uses the user-hook text when supplied, otherwise the culture's currency format, as the
    ''' outstanding balance does.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim sTxt As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", sTxt) = False Then
                ' The default format has no empty case, so zero or a missing debtor still shows a
                ' currency zero. Hiding such values is left to Debtor_ScheduledPayments_Visible.
                sTxt = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_ScheduledPayments", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Hides the field in Normal mode when scheduled payments are exactly zero, unless a user rule
    ''' says Show.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_ScheduledPayments = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The value is a nullable Date, so a debtor with no invoice, or no debtor at all, yields
    ''' Nothing instead of a default date.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            ' The design-mode placeholder is parsed from text by CDate using the current culture's
            ' date parsing.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    ''' <summary>
    ''' With no user override, a Nothing date gives an empty string rather than a formatted default.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim sTxt As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", sTxt) = False Then
                If Debtor_LastInvoiceDate IsNot Nothing Then
                    ' Formats with the UI culture, so month abbreviations follow the user's
                    ' language. For example, the design-mode date 1 January 2000 becomes
                    ' "01-Jan-00" under an English UI culture.
                    sTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' In Normal mode the field is hidden when the date is Nothing. Any real date, however old,
    ''' keeps it visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_LastInvoiceDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags the property with the tblDebtor table and LastPaymentDate column names; like the
    ''' invoice date, it is Nothing when absent.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional read keeps the result Nothing when Debtor_DebtorLK is Nothing,
            ' so no exception is raised before a debtor is loaded.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    ''' <summary>
    ''' Follows the same override-then-format path as Debtor_LastInvoiceDate_Formatted, with the
    ''' same two-digit-year date pattern.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim sTxt As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", sTxt) = False Then
                If Debtor_LastPaymentDate IsNot Nothing Then
                    ' The nullable value is passed straight to String.Format. The Nothing case is
                    ' excluded by the check just above.
                    sTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentDate", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Hides the last payment date in Normal mode only while it is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_LastPaymentDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A one-character status code, capped by the attribute's MaxLength of 1, that
    ''' Debtor_LastCardPaymentStatus_Formatted turns into display text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' "E" is a code the formatter recognises, so the designer shows "Card Expired" instead
            ' of an empty status.
            If Bootstrapper.IsDesignMode Then Return "E"
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim sTxt As String = ""
            ' When the user hook supplies text, the code mapping below is skipped entirely.
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", sTxt) = False Then
                ' Codes map to fixed English text here, not through GalsaniaLanguage as the labels
                ' do. A Nothing or unrecognised code yields "". Each Case returns directly, so
                ' sTxt is only returned when the user override supplied it.
                If Debtor_LastCardPaymentStatus Is Nothing Then Return ""
                Select Case Debtor_LastCardPaymentStatus
                    Case "E" : Return "Card Expired"
                    Case "F" : Return "Failed"
                    Case "P" : Return "Pending"
                    Case "S" : Return "Successful"
                    Case "X" : Return "Error In Process"
                    Case Else : Return ""
                End Select
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Visibility is tested on the raw code, not the formatted text. An unrecognised code such as
    ''' "Z" keeps the field visible even though its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        ' In Visual Basic, comparing a Nothing string with "" is True, so this
                        ' hides the field both for an empty code and for a missing debtor.
                        If Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the "Card Expired" status option, under its own hook key. With no user rule it is
    ''' always shown, because it does not depend on the current code.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same per-status rule for "Failed": shown unless a user rule hides it. It never looks at the
    ''' debtor's actual status.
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
    ''' Same per-status rule for "Pending", keyed "Debtor_LastCardPaymentStatus_Pending".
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
    ''' Same per-status rule for "Successful", keyed "Debtor_LastCardPaymentStatus_Successful".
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
    ''' Same per-status rule for "Error In Process". Its key is written without spaces, as
    ''' "ErrorInProcess".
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
    ''' The attribute names the tblContact table, but the value is still read from the same
    ''' Debtor_DebtorLK object as the balance fields.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' Returns Nothing when no debtor is loaded. No empty-string substitution is made here.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_ContactName", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Hides the contact name in Normal mode when it is Nothing or empty, since the "" comparison
    ''' covers both.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_ContactName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A missing debtor reads as False, the same as a debtor that is not an individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design-mode value matches the missing-debtor default, so the designer shows an
            ' unchecked state.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_Individual", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return sTxt
        End Get
    End Property
    ''' <summary>
    ''' Has no emptiness test, because False is a real answer for a Boolean. Without a user rule it
    ''' is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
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
    ''' An integer category that defaults to 0 when no debtor is loaded. It is returned raw here,
    ''' with no formatting or lookup to a name.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        ' A category of 0 is treated as unset and hidden in Normal mode. A debtor
                        ' whose real category is 0 is also hidden.
                        If Debtor_ContactCategory = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title text capped at 10 characters by the attribute, read from the debtor lookup and Nothing
    ''' when absent.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_Title", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("Title", "Title")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        ' Nothing and "" are both hidden in Normal mode. A title of only spaces is
                        ' not equal to "" and stays visible.
                        If Debtor_Title = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name, with the attribute limiting it to 30 characters. It follows the same design-mode
    ''' placeholder and null-conditional read as the other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_FirstName", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        ' Hides an empty or Nothing first name in Normal mode unless a user rule
                        ' says Show.
                        If Debtor_FirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last name, with the same 30-character limit and read pattern as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_LastName", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        ' Hides an empty or Nothing last name in Normal mode unless a user rule
                        ' says Show.
                        If Debtor_LastName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First address line, capped at 50 characters by the attribute.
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
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        ' A blank first address line is hidden in Normal mode independently of the
                        ' second line.
                        If Debtor_AddressLine1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Town, capped at 50 characters, read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_Town", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("Town", "Town")
            End If
            Return sTxt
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
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_Town = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' County, capped at 50 characters, read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_County", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("County", "County")
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        If Debtor_County = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Post code, capped at 10 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_PostCode", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sTxt
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = eViewModeEnum.Normal Then
                        ' Hides an empty or Nothing post code in Normal mode unless a user rule
                        ' says Show.
                        If Debtor_PostCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email address, capped at 100 characters, with the same design-mode placeholder and
    ''' null-conditional read as the other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' The caption uses the user hook key "Debtor_Email" but the language key "Email", matching the
    ''' pattern of the other labels.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim sTxt As String = ""
            If UserGetLabelDsc("Debtor_Email", sTxt) = False Then
                sTxt = GalsaniaLanguage.GetLanguageString("Email", "Email")
            End If
            Return sTxt
        End Get
    End Property
End Class
End Namespace
