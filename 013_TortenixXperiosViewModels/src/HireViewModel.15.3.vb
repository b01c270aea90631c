' Exposes the debtor record looked up for a hire as read-only display values, each paired with a
' label, a formatted text and a visibility flag for the view to bind to. Every value getter here
' reads one field of the object returned by Debtor_DebtorLK(). It falls back to zero, False or
' Nothing when that call returns Nothing, and returns fixed placeholder values while
' Bootstrapper.IsDesignMode is set. The _Formatted, _Label and _Visible getters first pass the
' field key to the UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility hooks. They
' apply the built-in formatting, language lookup or data rule only when the hook does not supply
' an answer or returns CONTROLLED. The getters keep no fields of their own, so every read goes
' back through Debtor_DebtorLK() and the hooks.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.TortenixCoreBO
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.Data.Common
Imports System.Globalization
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "DATA SOURCES"

#Region "LKDebtor"
#Region "DsLK"

    ''' <summary>
    ''' Display text for the last payment reminder date; the result is an empty string when no hook
    ''' supplies text and the date is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            ' Starts empty so that a missing date with no hook override gives an empty string
            ' rather than Nothing.
            Dim formattedValue As String = ""

            ' The hook is asked first: when it returns True, formattedValue is returned as the
            ' hook left it and the default date formatting below is skipped.
            If UserGetFormattedValue("Debtor_LastPaymentReminder", formattedValue) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' CurrentUICulture is passed, so the abbreviated month name follows the user
                    ' interface language; the pattern gives a two-digit day, the short month name
                    ' and a two-digit year, separated by hyphens.
                    formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' The language key LastPaymentReminder drops the Debtor_ prefix that the hook key carries, so
    ''' hook overrides and language entries for the same field use different names.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim labelDsc As String = ""

            ' When the hook returns False, XperiosLanguage.GetLanguageString supplies the text,
            ' with its second argument as the English fallback.
            If UserGetLabelDsc("Debtor_LastPaymentReminder", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If

            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the mode UserCodeCheckVisibility returns for the field key. FALSE and
    ''' TRUE force the result. CONTROLLED shows the field in design mode, or else only when a
    ''' reminder date exists. Any other mode hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        ' A Nothing date hides the field, so in CONTROLLED mode the field appears
                        ' only when the default formatted text would contain a date.
                        If Debtor_LastPaymentReminder.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                ' Any mode not matched above, including the USERCALC value named in the trailing
                ' note, falls through to hidden; this getter never returns True for it.
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the OutstandingBalance column of tblDebtor,
    ''' while the getter itself only reads the value from the object that Debtor_DebtorLK() returns.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' The design-mode placeholder of 1 is nonzero, so the CONTROLLED visibility rule keeps
            ' the field shown and the currency format has an amount to render.
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' The null-conditional call yields Nothing when Debtor_DebtorLK() returns Nothing, and
            ' If(..., 0D) turns that into zero, so a missing lookup record reads the same as a
            ' real zero balance.
            Return If(Debtor_DebtorLK()?.OutstandingBalance, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("Debtor_OutstandingBalance", formattedValue) = False Then
                ' No format provider is passed, so the c specifier uses the current thread culture
                ' rather than CurrentUICulture as the date fields do; under en-US a balance of
                ' 1234.5 renders as $1,234.50 and the design-mode value 1 as $1.00.
                formattedValue = String.Format("{0:c}", Debtor_OutstandingBalance)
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
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        ' Only an exact zero hides the balance, so a negative balance such as
                        ' -25.00 stays visible. A missing record reads as 0 through the fallback
                        ' in Debtor_OutstandingBalance, so it is hidden as well.
                        If Debtor_OutstandingBalance = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Uses the same lookup, design-mode placeholder of 1 and zero fallback as the outstanding
    ''' balance, applied to the ScheduledPayments column.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            Return If(Debtor_DebtorLK()?.ScheduledPayments, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("Debtor_ScheduledPayments", formattedValue) = False Then
                ' A missing record still formats as a zero currency amount here, even though the
                ' CONTROLLED visibility rule below hides the same zero.
                formattedValue = String.Format("{0:c}", Debtor_ScheduledPayments)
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
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_ScheduledPayments = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing both when the record holds no invoice date and when Debtor_DebtorLK()
    ''' returns Nothing, because the null-conditional read of a Nullable(Of DateTime) member
    ''' propagates Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As System.Nullable(Of DateTime)
        Get
            ' CDate parses the literal under the current culture's date rules and yields a fixed
            ' non-empty date, so the formatted and visibility getters take their has-a-value paths
            ' in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK()?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("Debtor_LastInvoiceDate", formattedValue) = False Then
                ' HasValue is checked before formatting, so a missing date gives an empty string.
                ' Each read of Debtor_LastInvoiceDate calls Debtor_DebtorLK() again, so the check
                ' and the format read the value separately.
                If Debtor_LastInvoiceDate.HasValue Then
                    formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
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
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_LastInvoiceDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Mirrors Debtor_LastInvoiceDate for the LastPaymentDate column: a placeholder date in design
    ''' mode, otherwise the lookup value or Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK()?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("Debtor_LastPaymentDate", formattedValue) = False Then
                If Debtor_LastPaymentDate.HasValue Then
                    formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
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

    ''' <summary>
    ''' In CONTROLLED mode a record without a LastPaymentDate hides this field. An explicit TRUE
    ''' from the hook still shows it, and the formatted text is then empty.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_LastPaymentDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A one-character status code, with MaxLength 1 on the VSEditor attribute. The CONTROLLED
    ''' visibility rule tests the raw code, while Debtor_LastCardPaymentStatus_Formatted turns it
    ''' into words.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' E is the design-mode placeholder, and the formatter maps it to Card Expired, so
            ' design mode shows a mapped status rather than an empty one.
            If Bootstrapper.IsDesignMode Then Return "E"
            Return Debtor_DebtorLK()?.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", formattedValue) = False Then
                ' Nothing is handled before the Select Case so that only actual codes reach the
                ' mapping; the empty result matches what Case Else gives for unknown codes.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    formattedValue = ""
                Else
                    ' The five known codes map to fixed English text that does not go through
                    ' XperiosLanguage, unlike the labels; for example S gives Successful and X
                    ' gives Error In Process.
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
                        ' Any other code, including an empty string, gives an empty text.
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
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        ' In Visual Basic, comparing Nothing with an empty string gives True, so
                        ' both a missing record and a blank code hide the field. An unrecognised
                        ' code such as Z is not empty, so the field stays visible while its
                        ' formatted text is empty.
                        If Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' There is one visibility flag per status code, each with its own hook key so that each case
    ''' can be shown or hidden separately. In CONTROLLED mode this flag is True and does not look at
    ''' the debtor's current code.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    ' Unlike the field-level rule, CONTROLLED here has no data or design-mode
                    ' test, so only an explicit FALSE or an unlisted mode from the hook hides this
                    ' case.
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the flag for the Failed (F) code. Only the hook's mode decides the result, and
    ''' CONTROLLED returns True whatever the current code is.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the flag for the Pending (P) code. Its key is separate from the main field key, so
    ''' the hook hiding the main field does not hide this flag.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the flag for the Successful (S) code, with the same mapping from mode to result as
    ''' the other status flags.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the flag for the Error In Process (X) code. The key spells ErrorInProcess without
    ''' spaces, unlike the displayed text, so hook code must use this exact key.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute places the contact fields in tblContact, yet they are read from the
    ''' same Debtor_DebtorLK() object as the debtor balances. A missing record yields Nothing for
    ''' every string field.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' String placeholders wrap the column name in parentheses and are never empty, so the
            ' empty-string visibility tests pass in design mode even when ViewMode is not Design.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK()?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_ContactName", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Because of the If(..., False) fallback, a missing record reads the same as a contact that is
    ''' not an individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design-mode value is False, the same as the missing-record fallback.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Debtor_DebtorLK()?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_Individual", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    ' CONTROLLED always shows this field: a Boolean always holds a value, so there
                    ' is no empty state to hide on.
                    Return True
                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The category is returned as an Integer but compared with ContactCategoryEnum members, and a
    ''' missing record falls back to 0.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The Debtor enum member is converted to the Integer return type for the design-mode
            ' value.
            If Bootstrapper.IsDesignMode Then Return ContactCategoryEnum.Debtor
            Return If(Debtor_DebtorLK()?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_ContactCategory", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        ' The field is hidden only when the category equals
                        ' ContactCategoryEnum.Undefined. Whether the 0 fallback for a missing
                        ' record also hides it depends on that member's numeric value.
                        If Debtor_ContactCategory = ContactCategoryEnum.Undefined Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute limits Title to 10 characters. The getter returns the stored value
    ''' unchanged, or Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK()?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_Title", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' First and last names are read separately, each with its own label and visibility, and each
    ''' is hidden in CONTROLLED mode only when its own value is Nothing or empty.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK()?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_FirstName", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK()?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_LastName", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The two address lines share the 50-character limit and the empty-hides rule. Each line is
    ''' tested on its own, so a blank second line hides only itself.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK()?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_AddressLine1", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same read, placeholder and Nothing fallback as AddressLine1, for the AddressLine2 column.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK()?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_AddressLine2", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.FALSE
                    Return False
                Case CheckVisibilityEnum.TRUE
                    Return True
                Case CheckVisibilityEnum.CONTROLLED
                    'if we are in design mode then we should set the visible to be True
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else 'CheckVisibilityEnum.USERCALC
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Town follows the same read and placeholder pattern as the address lines, limited to 50
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK()?.Town
        End Get
    End Property

    ''' <summary>
    ''' The language lookup uses the key Town, and its English fallback is the same word.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim labelDsc As String = ""

            If UserGetLabelDsc("Debtor_Town", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return labelDsc
        End Get
    End Property

#End Region 'DsLK
#End Region 'LKDebtor

#End Region 'DATA SOURCES

End Class
