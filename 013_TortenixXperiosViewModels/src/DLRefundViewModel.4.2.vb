' Exposes fields of the debtor record held in Debtor_DebtorLK as read-only properties of the
' refund view model. Most data properties come with companions that give display text, a caption
' and a visibility flag. Each data getter returns a fixed sample in design mode; otherwise it
' reads the matching member of Debtor_DebtorLK and falls back to Nothing when no debtor is loaded.
' The _Formatted and _Label getters ask a user-code hook first (UserGetFormattedValue,
' UserGetLabelDsc) and build a default only when the hook declines. The _Visible getters read
' UserCodeCheckVisibility, and for its Auto answer they also consult ViewMode and the current data
' value, so both must be up to date when a binding reads the flag.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel


Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Maps the user-code answer to a flag. No hides and Yes shows. Auto shows in every ViewMode
    ''' except View, and in View it hides a zero balance. For example, Auto with ViewMode = View and
    ''' a balance of 0 gives False, while the same balance in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            ' The key is the property name without its suffix, so user code can target this field
            ' by name; the companion getters below use the same key convention.
            chk = UserCodeCheckVisibility("Debtor_OutstandingBalance")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        If Debtor_OutstandingBalance = 0 Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                ' Any enum value not handled above falls to hidden rather than shown, so a new
                ' CheckVisibilityEnum member hides the field until it is mapped here.
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property



    ''' <summary>
    ''' Passes through the loaded debtor's scheduled payments. With no debtor, the Nothing branch
    ''' converts to Decimal 0, which cannot be told apart from a real zero amount. The Auto
    ''' visibility rule then hides the field in View mode.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' No debtor exists in the designer, so a fixed sample lets bound controls render. The
            ' check runs first, so Debtor_DebtorLK is never read at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.ScheduledPayments)
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim res As String = ""
            ' A user-code override wins; the currency default is built only when
            ' UserGetFormattedValue returns False. {0:c} uses the current culture, so 1234.5 shows
            ' as £1,234.50 under en-GB and $1,234.50 under en-US.
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", res) Then
                res = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from user code when it supplies one. Otherwise it comes from
    ''' XperiosLanguage, keyed by the bare column name, with the English text as the fallback. Every
    ''' _Label getter below follows this pattern.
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
    ''' Follows the same mapping as the balance flag, with Auto in View mode hiding a zero amount. A
    ''' missing debtor also yields 0, so the field is hidden in View mode when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_ScheduledPayments")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        If Debtor_ScheduledPayments = 0 Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Returns Date? so that an absent date can be told apart from a real one; the Formatted and
    ''' Visible companions both test HasValue rather than comparing against a sentinel.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.LastInvoiceDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim res As String = ""
            ' Without a user override, a date is rendered as a two-digit day, an abbreviated month
            ' name and a two-digit year, separated by hyphens. When there is no date the text
            ' stays empty, so a null is never passed to the formatter.
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", res) Then
                If Debtor_LastInvoiceDate.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, is passed explicitly, so the month
                    ' abbreviation follows the interface language even if number and date settings
                    ' differ.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return res
        End Get
    End Property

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
    ''' Under Auto in View mode the date is hidden only when it has no value; any stored date keeps
    ''' it visible. Outside View mode it is always shown so the field is available.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastInvoiceDate")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' HasValue is the emptiness test here, because a nullable date has no zero
                        ' or empty-string form to compare against.
                        If Not Debtor_LastInvoiceDate.HasValue Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as the last invoice date: nullable, sample value in design mode, and
    ''' Nothing when no debtor is loaded.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.LastPaymentDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim res As String = ""
            ' Gives empty text when there is no payment date and no user override; otherwise it
            ' uses the same dd-MMM-yy pattern and UI culture as the invoice date.
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", res) Then
                If Debtor_LastPaymentDate.HasValue Then
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return res
        End Get
    End Property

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
    ''' In View mode under Auto the field is hidden when the payment date is absent and shown
    ''' otherwise; in other modes Auto always shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastPaymentDate")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        If Not Debtor_LastPaymentDate.HasValue Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Single-character status code, limited by MaxLength 1 on the attribute. The design-mode
    ''' sample E maps to Card Expired in the formatted text, so designers see a described status.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "E"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.LastCardPaymentStatus)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim res As String = ""
            ' A user override, if present, replaces the lookup entirely; otherwise the code is
            ' translated below.
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", res) Then
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    res = ""
                Else
                    ' The known codes E, F, P, S and X map to fixed English descriptions, which do
                    ' not go through XperiosLanguage as the labels do. Nothing and any other code
                    ' give empty text.
                    Select Case Debtor_LastCardPaymentStatus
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

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", res) Then
                res = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing code
                        ' hides the field in View mode. An unrecognised code such as Z stays
                        ' visible while its formatted text is empty.
                        If Debtor_LastCardPaymentStatus = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Card Expired option of the status. Unlike the data fields, Auto shows it
    ''' regardless of ViewMode or the current status, so only user code answering No, or an unmapped
    ''' enum value, hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    vis = True
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the Card Expired flag, keyed by the Failed option name.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    vis = True
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other status option flags, keyed by the Pending option name;
    ''' Auto never consults the data.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    vis = True
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other status option flags, keyed by the Successful option name.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    vis = True
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other status option flags, keyed by the ErrorInProcess option
    ''' name, which has no spaces although its display text does.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    vis = True
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Read from the debtor record even though the attribute names tblContact. With no debtor the
    ''' result is Nothing, which the Visible test treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.ContactName)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", res) Then
                res = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_ContactName")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and an empty name both satisfy = "" in Visual Basic, so Auto
                        ' hides the name in View mode either way. A name made only of spaces stays
                        ' visible because it is not trimmed.
                        If Debtor_ContactName = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Boolean pass-through. With no debtor the Nothing branch becomes False, which cannot be told
    ''' apart from a debtor whose flag is False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.Individual)
        End Get
    End Property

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
    ''' Both ViewMode branches give True, so under Auto this flag is always shown. A False value is
    ''' never treated as empty here, unlike zero or blank values elsewhere.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_Individual")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        vis = True
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Integer pass-through. Nothing converts to 0 when no debtor is loaded, and the design-mode
    ''' sample is 1 so the value is nonzero in the designer.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.ContactCategory)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", res) Then
                res = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_ContactCategory")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' Comparing an Integer with Nothing compares it with 0, so a category of 0
                        ' and a missing debtor both hide the field in View mode under Auto.
                        If Debtor_ContactCategory = Nothing Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Title is limited to 10 characters by its attribute. The design-mode placeholder names the
    ''' column inside parentheses, as the other string fields do.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.Title)
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_Title", res) Then
                res = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_Title")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' An empty or missing title hides the field only in View mode under Auto;
                        ' in other modes it is shown so a value can be seen or entered.
                        If Debtor_Title = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' First name, limited to 30 characters by its attribute; it returns Nothing when no debtor is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.FirstName)
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", res) Then
                res = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_FirstName")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' The = "" test covers both Nothing and an empty string, so a debtor
                        ' without a first name hides this field in View mode.
                        If Debtor_FirstName = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Last name, limited to 30 characters by its attribute; it follows the same design-mode and
    ''' no-debtor behaviour as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.LastName)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", res) Then
                res = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_LastName")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode under Auto the field shows only when a last name is
                        ' present.
                        If Debtor_LastName = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' First address line, limited to 50 characters by its attribute. Like the other string fields
    ''' it has no _Formatted companion, so the raw value is what gets displayed.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.AddressLine1)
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

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_AddressLine1")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' The field is hidden in View mode under Auto when the first address line
                        ' is Nothing or empty.
                        If Debtor_AddressLine1 = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Second address line, limited to 50 characters by its attribute; it returns Nothing when no
    ''' debtor is loaded.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.AddressLine2)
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

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_AddressLine2")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' An empty second line is common, so in View mode under Auto this rule
                        ' removes the blank row rather than showing an empty field.
                        If Debtor_AddressLine2 = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Town, limited to 50 characters by its attribute; it follows the same pass-through and
    ''' design-mode rules as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.Town)
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_Town", res) Then
                res = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_Town")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' The field is hidden in View mode under Auto when the town is Nothing or
                        ' empty.
                        If Debtor_Town = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' County, limited to 50 characters by its attribute; it returns Nothing when no debtor is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.County)
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Debtor_County", res) Then
                res = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Dim vis As Boolean
            Dim chk As CheckVisibilityEnum
            chk = UserCodeCheckVisibility("Debtor_County")
            Select Case chk
                Case CheckVisibilityEnum.No
                    vis = False
                Case CheckVisibilityEnum.Yes
                    vis = True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.View Then
                        ' The field is hidden in View mode under Auto when the county is Nothing
                        ' or empty.
                        If Debtor_County = "" Then
                            vis = False
                        Else
                            vis = True
                        End If
                    Else
                        vis = True
                    End If
                Case Else
                    vis = False
            End Select
            Return vis
        End Get
    End Property

    ''' <summary>
    ''' Postcode, limited to 10 characters by its attribute. Like the other string fields it returns
    ''' a parenthesised placeholder in design mode and Nothing when Debtor_DebtorLK is not set.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.PostCode)
        End Get
    End Property
End Class
