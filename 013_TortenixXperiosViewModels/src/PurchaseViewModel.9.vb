' Exposes read-only fields of the debtor linked to a purchase. Each value is read from the
' Debtor_DebtorLK lookup through null-conditional access, so a missing lookup gives Nothing for
' string and nullable-date fields instead of throwing. Most fields come as a set of sibling
' properties: the raw value, sometimes a _Formatted text, a _Label caption and a _Visible flag.
' Captions, formatting and visibility first ask a user-code hook keyed by the field-name string,
' and apply built-in defaults only when the hook declines. The default visibility depends on
' ViewMode: any mode other than View shows the field, while View mode hides empty values.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.ComponentModel


Partial Public Class PurchaseViewModel

#Region "Entity Properties"
#Region "LKDebtor - -  "
    ''' <summary>
    ''' Decides whether the scheduled-payments field appears, using the same hook-first rule as the
    ''' other _Visible properties, with zero standing for an empty value.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            ' The hook's answer wins outright. Hide and Show are final, and only Notspecified
            ' falls through to the built-in rule in that branch.
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Any ViewMode other than View shows the field whatever its value, so empty
                    ' fields stay on the form in those modes.
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' In View mode zero counts as empty: a value of 0 returns False, and any other
                    ' value, such as 3 or -1, returns True.
                    If Debtor_ScheduledPayments = 0 Then
                        Return False
                    End If
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled cases hides the
                ' field. A newly added enum member therefore defaults to hidden until it gets its
                ' own case here.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs this read-only property with the LastInvoiceDate column of tblDebtor.
    ''' There is no setter, so the value can only change through the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            ' In design mode the designer gets a fixed sample and Debtor_DebtorLK is never
            ' touched. The string literal relies on Visual Basic's implicit conversion to Date,
            ' which parses it using the current culture.
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "01-Jan-2000"
            End If

            'Insert code Here to return value for 'Debtor_LastInvoiceDate' 
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    ''' <summary>
    ''' Returns the hook's text when UserGetFormattedValue handles the field. Otherwise the date is
    ''' formatted as a two-digit day, an abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' strResult is handed to the hook to fill. A False return means no custom formatting
            ' was supplied, so the built-in date format is used instead.
            If UserGetFormattedValue("Debtor_LastInvoiceDate", strResult) = False Then
                If Debtor_LastInvoiceDate IsNot Nothing Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' the text follows the display language. A Nothing date skips this line and
                    ' ends on the return below.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            ' Reached when the hook supplied text or when the date is Nothing. It returns whatever
            ' strResult holds, which is the empty starting value unless the hook wrote to it.
            Return strResult
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            ' The caption comes from UserGetLabelDsc through Result when that returns True.
            ' Otherwise XperiosLanguage is asked for the LastInvoiceDate entry, with the English
            ' caption passed alongside the key.
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            Else
                Return Result
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the standard hook-then-ViewMode rule. For a nullable date the emptiness test is Is
    ''' Nothing rather than a comparison with an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' In View mode a missing date hides the field, and that includes the case
                    ' where there is no debtor lookup at all.
                    If Debtor_LastInvoiceDate Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as Debtor_LastInvoiceDate, but reads LastPaymentDate from the debtor lookup. In
    ''' design mode the same sample text is converted to a Date.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "01-Jan-2000"
            End If

            'Insert code Here to return value for 'Debtor_LastPaymentDate' 
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    ''' <summary>
    ''' Uses the same hook-first, dd-MMM-yy pattern as the invoice date. A Nothing payment date
    ''' yields the empty starting string unless the hook wrote to it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", strResult) = False Then
                If Debtor_LastPaymentDate IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim Result As String = ""
            ' Hook caption first, then the LastPaymentDate language entry, so a user-code override
            ' replaces the translated text entirely.
            If UserGetLabelDsc("Debtor_LastPaymentDate", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            Else
                Return Result
            End If
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule matches the invoice date: it is driven by the hook, shown outside View
    ''' mode, and hidden in View mode when no payment date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_LastPaymentDate Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Holds a single-character status code (MaxLength 1). The design-mode sample is one of the
    ''' codes mapped by Debtor_LastCardPaymentStatus_Formatted, so the designer shows a described
    ''' status.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "E"
            End If

            'Insert code Here to return value for 'Debtor_LastCardPaymentStatus' 
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    ''' <summary>
    ''' Unlike the date fields, the default text here comes from a fixed code-to-description table
    ''' rather than a format string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", strResult) = False Then
                ' Maps each known code to fixed English text that does not pass through
                ' XperiosLanguage. For example, a stored F comes back as Failed and X as Error In
                ' Process.
                Select Case Debtor_LastCardPaymentStatus
                    ' Case Nothing uses Visual Basic string equality, which treats Nothing and an
                    ' empty string alike. A blank code and a missing lookup both return an empty
                    ' string here.
                    Case Nothing
                        Return ""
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
                    ' Any code outside E, F, P, S and X, such as Z, also formats as an empty
                    ' string rather than showing the raw code.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook handled the field, because every branch of the Select
            ' returns a value.
            Return strResult
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim Result As String = ""
            ' The caption for the status field follows the same override-then-language lookup as
            ' the other labels, keyed on LastCardPaymentStatus.
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            Else
                Return Result
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the standard rule and tests the raw code, not its formatted text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' String equality treats Nothing as empty, so in View mode a blank code and a
                    ' missing debtor lookup both hide the field. An unrecognised code still shows
                    ' it, even though it formats as empty.
                    If Debtor_LastCardPaymentStatus = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-status flags consult only the hook. With no hook answer they stay visible in every
    ''' ViewMode, whatever status code is currently stored.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same as the Card Expired flag, but keyed on Debtor_LastCardPaymentStatus_Failed, and it
    ''' ignores both ViewMode and the stored code.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Pending flag is shown unless the hook for Debtor_LastCardPaymentStatus_Pending returns
    ''' Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Successful flag depends only on its own hook key. The built-in default never hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Error In Process flag follows the same hook-only rule, visible by default under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "LKDebtorContact - -  "
    ''' <summary>
    ''' Read from the debtor lookup, although the attribute names the ContactName column of
    ''' tblContact with a 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(ContactName Value)"
            End If

            'Insert code Here to return value for 'Debtor_ContactName' 
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim Result As String = ""
            ' If the hook does not claim the Debtor_ContactName key, the ContactName language
            ' entry supplies the caption.
            If UserGetLabelDsc("Debtor_ContactName", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' A Nothing name compares equal to an empty string here, so in View mode both
                    ' a blank name and a missing lookup hide the field.
                    If Debtor_ContactName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag read from the debtor lookup. The design-mode sample is False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return False
            End If

            'Insert code Here to return value for 'Debtor_Individual' 
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_Individual", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' Under Notspecified both branches return True, so a False value still appears in View
            ' mode. Only a Hide or unhandled hook result removes it.
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    'Control visible, unless configured by code above
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An integer category read from the lookup. The design sample of 1 is non-zero, so the
    ''' designer view keeps the field visible.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return 1
            End If

            'Insert code Here to return value for 'Debtor_ContactCategory' 
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", Result) = False Then
                ' If UserGetLabelDsc declines, the caption comes from the ContactCategory language
                ' entry.
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' Zero counts as empty. In View mode a category of 0 hides the field, while 1
                    ' or any other value shows it.
                    If Debtor_ContactCategory = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title is limited to 10 characters by the attribute and is read straight from the debtor
    ''' lookup.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(Title Value)"
            End If

            'Insert code Here to return value for 'Debtor_Title' 
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_Title", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' An empty or Nothing title hides the field only in View mode. Other modes
                    ' always show it so it can be filled in.
                    If Debtor_Title = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name, with a 30-character limit given by the attribute, read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(FirstName Value)"
            End If

            'Insert code Here to return value for 'Debtor_FirstName' 
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_FirstName", Result) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' Hidden in View mode when blank, using the Visual Basic rule that Nothing
                    ' equals an empty string.
                    If Debtor_FirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last name, also limited to 30 characters, read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(LastName Value)"
            End If

            'Insert code Here to return value for 'Debtor_LastName' 
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_LastName", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' The same View-mode empty-text rule as the first name. A hook result of Show
                    ' overrides it even when the value is blank.
                    If Debtor_LastName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The first address line is limited to 50 characters, like the other address parts that
    ''' follow.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(AddressLine1 Value)"
            End If

            'Insert code Here to return value for 'Debtor_AddressLine1' 
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", Result) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_AddressLine1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The second address line is read from the lookup with the same 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(AddressLine2 Value)"
            End If

            'Insert code Here to return value for 'Debtor_AddressLine2' 
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", Result) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' Often-empty second lines disappear in View mode but stay visible in any
                    ' other ViewMode.
                    If Debtor_AddressLine2 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Town uses the same pattern as the address lines: lookup value, design-mode placeholder and a
    ''' 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(Town Value)"
            End If

            'Insert code Here to return value for 'Debtor_Town' 
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_Town", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' In View mode the town hides when empty or Nothing, unless the hook says
                    ' Show.
                    If Debtor_Town = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' County follows the town pattern, including its caption lookup and its empty-text visibility
    ''' rule.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(County Value)"
            End If

            'Insert code Here to return value for 'Debtor_County' 
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_County", Result) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_County = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Post code is limited to 10 characters and read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(PostCode Value)"
            End If

            'Insert code Here to return value for 'Debtor_PostCode' 
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_PostCode", Result) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_PostCode = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The general email address allows up to 100 characters. Its visibility hides a blank value in
    ''' View mode.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(Email Value)"
            End If

            'Insert code Here to return value for 'Debtor_Email' 
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_Email", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_Email = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A separate finance email is exposed independently of the general email. Each has its own
    ''' hook key, caption and visibility.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(FinanceEmail Value)"
            End If

            'Insert code Here to return value for 'Debtor_FinanceEmail' 
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", Result) = False Then
                Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    If Debtor_FinanceEmail = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mobile1 is limited to 20 characters and follows the same read-only lookup pattern as the
    ''' other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert code Here to return a sample value for the designer 
                Return "(Mobile1 Value)"
            End If

            'Insert code Here to return value for 'Debtor_Mobile1' 
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    'Label
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return Result
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If
                    ' The last field in the region uses the same rule as the others: in View mode
                    ' a blank number hides the field unless the hook returns Show.
                    If Debtor_Mobile1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "Calculated Properties"

#End Region

End Class
