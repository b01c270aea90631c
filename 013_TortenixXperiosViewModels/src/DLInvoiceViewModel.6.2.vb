' Exposes read-only data for a debtor's display fields to the invoice view, with each field read
' from the Debtor_DebtorLK lookup object. Most fields come as a set of sibling properties: the raw
' value, a formatted string, a caption and a visibility flag. Each formatted, caption and
' visibility getter first asks an overridable user hook keyed by the field's name, then applies
' built-in defaults if the hook does not supply a result. Visibility checks read the raw value
' property, so they see the same design-mode sample or lookup value that the view binds to. No
' state is kept here; every getter recomputes its result on each read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


#Region "Debtor Custom Field Memvars"

#Region "Debtor_GiftAidAgreementDate"
    ''' <summary>
    ''' Visibility uses the same four-way rule as the other *_Visible properties: Hide gives False
    ''' and Show gives True. ShowIfDataPresent hides the field only in View_mode when the date is
    ''' empty; in other view modes the field stays visible so an empty value can still be entered.
    ''' Any other result from the hook gives False.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' For a Nullable(Of Date), Is Nothing is True when the value has no date,
                        ' so a debtor with no recorded date is hidden in View_mode.
                        If Debtor_GiftAidAgreementDate Is Nothing Then Return False
                    End If
                    Return True
                ' Unrecognised visibility results fall back to hidden rather than shown.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentReminder"
    ''' <summary>
    ''' The attribute ties this property to the LastPaymentReminder column of tblDebtor; the getter
    ''' reads the value through the debtor lookup, not from the table directly.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Nullable(Of Date)
        Get 
            ' In design mode a fixed sample is returned instead of touching the lookup; Visual
            ' Basic's implicit string-to-Date conversion turns the literal into the Nullable(Of
            ' Date) result.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional operator gives an empty Nullable(Of Date) when the lookup
            ' object is Nothing, so callers must test HasValue.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property

    ''' <summary>
    ''' The displayed date text is either a user-supplied string or a built-in short date; an empty
    ''' date gives an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim retval As String = ""

            ' When the hook returns True, retval is returned as it stands after the call and the
            ' built-in format below is skipped.
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", retval) 
                ' Without this guard an empty Nullable(Of Date) would be formatted as well; the
                ' guard keeps the result at "" in that case.
                If Debtor_LastPaymentReminder.HasValue Then
                    ' The pattern uses two-digit day, abbreviated month name and two-digit year,
                    ' with month names taken from the UI culture; a date on the fifth of March
                    ' shows as 05-Mar- followed by the year's last two digits under an English
                    ' culture.
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
        
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook if it supplies one. Otherwise it comes from the
    ''' language-string lookup keyed by the bare field name, which is given the English caption as
    ''' defaultValue.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim retval As String = ""

            ' The hook is keyed by the prefixed name "Debtor_LastPaymentReminder", while the
            ' language lookup below uses the unprefixed "LastPaymentReminder". A caption override
            ' and a translation therefore live under different keys.
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", retval) 
                retval = XperiosLanguage.GetLanguageString(name:="LastPaymentReminder",
                                                            defaultValue:="Last Payment Reminder")
            End If

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/ShowIfDataPresent rule as the other date fields; ShowIfDataPresent hides only
    ''' an empty date and only in View_mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        If Debtor_LastPaymentReminder Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_OutstandingBalance"
    ''' <summary>
    ''' A Decimal-typed value read from the OutstandingBalance column of tblDebtor through the
    ''' debtor lookup.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get 
            ' The design-time sample is 1, so the visibility check below treats it as data
            ' present.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.OutstandingBalance
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim retval As String = ""

            If Not UserGetFormattedValue("Debtor_OutstandingBalance", retval) 
                ' The "c" format uses the thread's current culture, not the UI culture used for
                ' dates. For example, 1234.5 becomes $1,234.50 under an English (United States)
                ' culture, and a negative balance is shown with that culture's negative currency
                ' pattern.
                retval = string.Format("{0:c}", Debtor_OutstandingBalance)
            End If
        
            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_OutstandingBalance", retval) 
                retval = XperiosLanguage.GetLanguageString(name:="OutstandingBalance",
                                                            defaultValue:="Outstanding Balance")
            End If

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date fields, "no data" here means a value of exactly zero.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' A zero balance is treated as absent, so in View_mode a debtor owing
                        ' nothing has the field hidden. In other modes it still shows, with the
                        ' zero formatted as currency.
                        If Debtor_OutstandingBalance = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ScheduledPayments"
    ''' <summary>
    ''' Decimal value read from the ScheduledPayments column of tblDebtor through the lookup, with
    ''' the same sample value, currency format and zero-means-absent visibility as
    ''' OutstandingBalance.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get 
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim retval As String = ""

            If Not UserGetFormattedValue("Debtor_ScheduledPayments", retval) 
                ' Uses the current culture's currency format, so 250 shows as $250.00 under an
                ' English (United States) culture.
                retval = string.Format("{0:c}", Debtor_ScheduledPayments)
            End If
        
            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_ScheduledPayments", retval) 
                retval = XperiosLanguage.GetLanguageString(name:="ScheduledPayments",
                                                            defaultValue:="Scheduled Payments")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' A scheduled-payments total of 0 hides the field in View_mode only.
                        If Debtor_ScheduledPayments = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastInvoiceDate"
    ''' <summary>
    ''' Nullable date read from the LastInvoiceDate column of tblDebtor; in design mode it returns
    ''' the same string-converted sample as the other date fields.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Nullable(Of Date)
        Get 
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim retval As String = ""

            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", retval) 
                If Debtor_LastInvoiceDate.HasValue Then
                    ' Same dd-MMM-yy pattern and UI-culture month names as the other debtor dates.
                    ' The HasValue guard above leaves an empty date as "".
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
        
            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", retval) 
                ' Falls back to the language string "LastInvoiceDate" with English default "Last
                ' Invoice Date" when the hook supplies no caption.
                retval = XperiosLanguage.GetLanguageString(name:="LastInvoiceDate",
                                                            defaultValue:="Last Invoice Date")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' An empty invoice date hides the field only while in View_mode.
                        If Debtor_LastInvoiceDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentDate"
    ''' <summary>
    ''' Nullable date read from the LastPaymentDate column of tblDebtor through the lookup; an
    ''' absent lookup gives an empty date.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Nullable(Of Date)
        Get 
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim retval As String = ""

            If Not UserGetFormattedValue("Debtor_LastPaymentDate", retval) 
                If Debtor_LastPaymentDate.HasValue Then
                    ' Formatted only when a date is present, with the UI culture and the two-digit
                    ' day and year pattern.
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
        
            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_LastPaymentDate", retval) 
                ' The caption key "LastPaymentDate" has no Debtor_ prefix, unlike the hook key on
                ' the line above.
                retval = XperiosLanguage.GetLanguageString(name:="LastPaymentDate",
                                                            defaultValue:="Last Payment Date")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.Hide : return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' In View_mode a debtor with no recorded payment date has this field
                        ' hidden.
                        If Debtor_LastPaymentDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus"
    ''' <summary>
    ''' A single-character status code read from tblDebtor's LastCardPaymentStatus column;
    ''' MaxLength:=1 matches the one-letter codes decoded in the formatted property.
    ''' </summary>
    <VSEditor(dataSource:="tblDebtor", field:="LastCardPaymentStatus",
              MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' The design-time sample "E" maps to "Card Expired" in the formatted text below.
            If Bootstrapper.IsDesignMode Then Return "E"
            ' Gives Nothing when the lookup object is Nothing.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter status into display text unless the user hook supplies its own.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim retval As String = ""
            ' When the hook returns True, execution skips to the final Return and the hook's
            ' retval is used. Otherwise every branch of the Select returns directly, so retval is
            ' never read on that path.
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", retval) Then
                Select Case Debtor_LastCardPaymentStatus
                    ' In a Visual Basic string comparison Nothing equals "", so this case catches
                    ' both a missing status and an empty string.
                    Case Nothing : Return ""
                    ' The status texts here are fixed English strings and do not go through
                    ' XperiosLanguage, unlike the captions. For example, "P" always shows as
                    ' "Pending".
                    Case "E" : Return "Card Expired"
                    Case "F" : Return "Failed"
                    Case "P" : Return "Pending"
                    Case "S" : Return "Successful"
                    Case "X" : Return "Error In Process"
                    ' Any unrecognised code, including lowercase letters, shows as an empty string
                    ' instead of the raw code.
                    Case Else : Return ""
                End Select
            End If

            Return retval

        End Get
    End Property
    ''' <summary>
    ''' The caption uses the override hook first and then the "LastCardPaymentStatus" language
    ''' string with its English default.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", retval)
                retval = XperiosLanguage.GetLanguageString(name:="LastCardPaymentStatus",
                                                            defaultValue:="Last Card Payment Status")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' Because Visual Basic treats Nothing as equal to "", this hides the field
                        ' in View_mode whether the status is missing or empty.
                        If Debtor_LastCardPaymentStatus = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Card Expired" status option. Its hook key adds a suffix to the field
    ''' name, so each status option can be hidden or shown on its own.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' For the per-status options there is no data test: ShowIfDataPresent counts as
                ' shown in every view mode.
                Case CheckVisibilityEnum.ShowIfDataPresent : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the card-expired option, keyed "Debtor_LastCardPaymentStatus_Failed", and tied
    ''' to code "F".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Pending" option (code "P"); only an explicit Hide or an unrecognised hook
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Successful" option (code "S"), following the same
    ''' Hide/Show/ShowIfDataPresent mapping as its siblings.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Error In Process" option (code "X"). Its hook key uses the run-together
    ''' suffix ErrorInProcess rather than the spaced display text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Debtor Memvars from LK"

#Region "Debtor_ContactName"
    ''' <summary>
    ''' Contact fields from here on map to tblContact columns, yet each is still read through the
    ''' same Debtor_DebtorLK lookup as the debtor fields above. This group has no _Formatted
    ''' property, so the view shows the raw value.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="ContactName",
     MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The design-time placeholder is non-empty, so ShowIfDataPresent keeps the field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' Gives Nothing when there is no lookup object, and the visibility check treats that
            ' the same as "".
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the "Debtor_ContactName" hook, falling back to the "ContactName"
    ''' language string.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_ContactName", retval)
                retval = XperiosLanguage.GetLanguageString(name:="ContactName",
                                                            defaultValue:="Contact Name")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' The string test matches both Nothing and "", so a contact with no name
                        ' is hidden in View_mode.
                        If Debtor_ContactName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Individual"
    ''' <summary>
    ''' Boolean flag read from tblContact's Individual column through the lookup.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If() coalesces a missing lookup to False, so this property never returns Nothing.
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_Individual", retval)
                retval = XperiosLanguage.GetLanguageString(name:="Individual",
                                                            defaultValue:="Individual")
            End If

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Because a Boolean always has a value, ShowIfDataPresent does not test the data here; the
    ''' flag stays visible in every view mode, even when it is False.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ContactCategory"
    ''' <summary>
    ''' Integer read from tblContact's ContactCategory column; 0 stands for "no category" in both
    ''' the null fallback and the visibility check.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0, which then hides the field in View_mode.
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_ContactCategory", retval)
                retval = XperiosLanguage.GetLanguageString(name:="ContactCategory",
                                                            defaultValue:="Contact Category")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' Category 0 counts as absent. A real category stored as 0 would also be
                        ' hidden in View_mode.
                        If Debtor_ContactCategory = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Title"
    ''' <summary>
    ''' Title is limited to 10 characters by the editor attribute; the getter adds no length check
    ''' of its own.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="Title",
     MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' Placeholder text used only in design mode.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_Title", retval)
                retval = XperiosLanguage.GetLanguageString(name:="Title",
                                                            defaultValue:="Title")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' An empty or missing title hides this field in View_mode only.
                        If Debtor_Title = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_FirstName"
    ''' <summary>
    ''' First name, up to 30 characters per the attribute, read through the debtor lookup.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="FirstName",
     MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_FirstName", retval)
                retval = XperiosLanguage.GetLanguageString(name:="FirstName",
                                                            defaultValue:="First Name")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' The comparison against "" also matches Nothing, so no separate null
                        ' check is needed.
                        If Debtor_FirstName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastName"
    ''' <summary>
    ''' Last name, up to 30 characters per the attribute, read the same way as FirstName.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="LastName",
     MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_LastName", retval)
                retval = XperiosLanguage.GetLanguageString(name:="LastName",
                                                            defaultValue:="Last Name")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' An empty or missing last name is hidden while viewing and shown in other
                        ' modes.
                        If Debtor_LastName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_AddressLine1"
    ''' <summary>
    ''' First address line, up to 50 characters per the attribute, read from the lookup object.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="AddressLine1",
     MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim retval As String = ""

            If Not UserGetLabelDsc("Debtor_AddressLine1", retval)
                retval = XperiosLanguage.GetLanguageString(name:="AddressLine1",
                                                            defaultValue:="Address Line 1")
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.ShowIfDataPresent
                    If ViewMode = ViewModeEnum.View_mode
                        ' An empty or missing first address line is hidden in View_mode.
                        If Debtor_AddressLine1 = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_AddressLine2"
    ''' <summary>
    ''' Second address line, up to 50 characters; it returns Nothing when the lookup object is
    ''' absent.
    ''' </summary>
    <VSEditor(dataSource:="tblContact", field:="AddressLine2",
     MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            ' The design-time placeholder mirrors the one for AddressLine1, so both lines show in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the "Debtor_AddressLine2" hook, or otherwise from the "AddressLine2"
    ''' language string.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim retval As String = ""

            ' The override is checked before the language lookup, so a hook-supplied caption wins
            ' over any translation.
            If Not UserGetLabelDsc("Debtor_AddressLine2", retval)
                retval = XperiosLanguage.GetLanguageString(name:="AddressLine2",
                                                            defaultValue:="Address Line 2")
            End If

            Return retval
        End Get
    End Property
#End Region

#End Region

End Class
