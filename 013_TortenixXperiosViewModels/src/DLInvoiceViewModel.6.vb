' Exposes read-only fields of the debtor behind this invoice view model, each read through
' Debtor_DebtorLK and each paired with Label, Visible and sometimes Formatted companions. Every
' value getter follows the same path: in design mode it returns a fixed sample, otherwise it logs
' the read and uses a null-conditional lookup, so a missing debtor gives Nothing or the return
' type's default. Label getters let UserGetLabelDsc supply text first and otherwise ask
' XperiosLanguage with a key and English text. Visible getters let UserCodeCheckVisibility decide
' first; only when it answers Notspecified do they apply a default rule based on ViewMode and the
' value itself. The only state the getters read is Debtor_DebtorLK, ViewMode and design mode, so
' every call recomputes its answer.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Public Partial Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

    ' Debug output of each debtor field read (compiled out of builds without the DEBUG symbol).
    Private Sub LOGDebug(Sender As Object, PropertyName As String, Message As String)
        ' GetType() gives the runtime type, so a derived view model logs under its own class name.
        ' Every call here passes an empty Message, so a line reads like
        ' "DLInvoiceViewModel.Debtor_Title " with a trailing space.
        System.Diagnostics.Debug.WriteLine(Sender.GetType().Name & "." & PropertyName & " " & Message)
    End Sub

#Region "Custom Property Code"

#End Region ' "Custom Property Code"

#Region "Debtor_OutstandingBalance (Origin)"

    ' * Property overriding Suppressed *
    'property is now in ContactLedgerViewModel - Debtor_OutstandingBalance Property

    ' * Visibility override *
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            ' User code gets the first say. Hide and Show are final. Only Notspecified falls
            ' through to the default rule.
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode a zero balance hides the field. In any other mode the field
                        ' shows even when it is zero.
                        If Me.Debtor_OutstandingBalance = 0D Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three cases
            ' handled above, so an unknown answer hides the field.
            Return False
        End Get

    End Property


#End Region ' "Debtor_OutstandingBalance" (Origin)

#Region "Debtor_ScheduledPayments (Origin)"

    ' Interface Property, Used in Design View,QA
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' The design-mode check comes before logging and before the lookup, so the designer
            ' never touches Debtor_DebtorLK. The sample value of 1 is non-zero, so the Edit-mode
            ' rule keeps the field visible at design time.
            If Bootstrapper.IsDesignMode Then Return 1D
            LOGDebug(Me, "Debtor_ScheduledPayments", "")
            ' If Debtor_DebtorLK is Nothing, the null-conditional expression is Nothing, and VB
            ' converts that to 0D for a Decimal return. A missing debtor therefore reads as zero
            ' and is hidden in Edit mode.
            Return Me.Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim lResult As String = ""
            ' UserGetFormattedValue may supply the text through lResult. When it returns True,
            ' that text is used unchanged and the currency format below is skipped.
            If UserGetFormattedValue("Debtor_ScheduledPayments", lResult) Then Return lResult
            ' The :c specifier formats with the current culture's currency symbol and decimals.
            ' For example, 1234.5 under en-GB gives "£1,234.50". A missing debtor shows as the
            ' zero amount in the same form, not as blank.
            Return $"{Me.Debtor_ScheduledPayments:c}"
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim lResult As String = ""
            ' A user-supplied label wins. Otherwise the text comes from XperiosLanguage under the
            ' key "ScheduledPayments", with the English wording passed as the second argument.
            If UserGetLabelDsc("Debtor_ScheduledPayments", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other Visible getters in this class, this one is Overridable, so a derived view
    ''' model can replace the whole rule, including the user-code check.
    ''' </summary>
    Public Overridable ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Reads Debtor_ScheduledPayments again, so the design-mode sample and the
                        ' zero-for-missing-debtor conversion both apply here.
                        If Me.Debtor_ScheduledPayments = 0D Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

#End Region ' "Debtor_ScheduledPayments" (Origin)

#Region "Debtor_LastInvoiceDate (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            ' The design-mode sample is a fixed date parsed by CDate, returned before logging so
            ' the designer shows a formatted date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            LOGDebug(Me, "Debtor_LastInvoiceDate", "")
            ' Date? keeps Nothing both when there is no debtor and when the debtor has no date.
            ' The Formatted and Visible getters test for that.
            Return Me.Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim lResult As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", lResult) Then Return lResult
            ' With no date, the getter returns lResult instead of formatting Nothing, giving blank
            ' text rather than a formatted default date.
            If Me.Debtor_LastInvoiceDate Is Nothing Then Return lResult
            ' Formats as a two-digit day, the abbreviated month name and a two-digit year, joined
            ' by hyphens. The month name comes from the UI culture, not the formatting culture
            ' used for the currency fields.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode an absent date hides the field. In other modes it shows
                        ' with the empty formatted text.
                        If Me.Debtor_LastInvoiceDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Fallback for an unhandled visibility answer, matching the other Visible getters.
            Return False
        End Get
    End Property

#End Region ' "Debtor_LastInvoiceDate" (Origin)

#Region "Debtor_LastPaymentDate (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            ' Same design-mode sample as the last invoice date, so both dates look alike in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            LOGDebug(Me, "Debtor_LastPaymentDate", "")
            ' Nothing when the debtor or its payment date is missing.
            Return Me.Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim lResult As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", lResult) Then Return lResult
            ' An empty result for a missing payment date keeps the Formatted text consistent with
            ' the Edit-mode hiding below.
            If Me.Debtor_LastPaymentDate Is Nothing Then Return lResult
            ' Same dd-MMM-yy pattern and UI culture as Debtor_LastInvoiceDate_Formatted, so both
            ' dates render alike.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentDate", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Hides only in Edit mode. View mode shows the label with blank text.
                        If Me.Debtor_LastPaymentDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region ' "Debtor_LastPaymentDate" (Origin)

#Region "Debtor_LastCardPaymentStatus (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' "E" is one of the codes mapped in Debtor_LastCardPaymentStatus_Formatted, so the
            ' designer shows "Card Expired" unless a user hook formats it first.
            If Bootstrapper.IsDesignMode Then Return "E"
            LOGDebug(Me, "Debtor_LastCardPaymentStatus", "")
            ' Returns the raw one-character code, matching MaxLength 1 in the attribute, or
            ' Nothing when no debtor is loaded.
            Return Me.Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim lResult As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", lResult) Then Return lResult
            ' Handles a missing status before the Select, returning blank text.
            If Me.Debtor_LastCardPaymentStatus Is Nothing Then Return ""
            ' Maps each known code to fixed display text, for example "S" to "Successful" and "X"
            ' to "Error In Process".
            Select Case Me.Debtor_LastCardPaymentStatus
                Case "E"
                    Return $"Card Expired"
                Case "F"
                    Return $"Failed"
                Case "P"
                    Return $"Pending"
                Case "S"
                    Return $"Successful"
                Case "X"
                    Return $"Error In Process"
                ' Any code not listed above, including a longer string, also displays as blank.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' VB's string = treats Nothing as equal to "". A missing debtor or missing
                        ' status therefore hides the field in Edit mode, the same as an empty
                        ' code.
                        If Me.Debtor_LastCardPaymentStatus = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region ' "Debtor_LastCardPaymentStatus" (Origin)

#Region "Debtor_LastCardPaymentStatus ChoiceEnum Options"
    ''' <summary>
    ''' Each status option has its own visibility key, formed as the field name plus the option
    ''' name. Its default is to show in every ViewMode, and it does not depend on the debtor's
    ''' current status.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    Return True
            End Select
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of the "F" option. User code can hide it, and otherwise it shows.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    Return True
            End Select
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of the "P" option, following the same rule as the other options.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    Return True
            End Select
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of the "S" option, with user code as the only way to hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    Return True
            End Select
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of the "X" option. The key uses ErrorInProcess without spaces, unlike the
    ''' displayed text "Error In Process".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    Return True
            End Select
            Return False
        End Get

    End Property

#End Region ' "Debtor_LastCardPaymentStatus" (Origin)

#Region "Debtor_ContactName (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The parenthesised sample text makes it clear in the designer that the value is a
            ' placeholder for the field.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            LOGDebug(Me, "Debtor_ContactName", "")
            ' Nothing when Debtor_DebtorLK is not set, which the Edit-mode check below treats as
            ' empty.
            Return Me.Debtor_DebtorLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_ContactName", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A Nothing name compares equal to "" here, so a missing debtor also hides
                        ' the field in Edit mode.
                        If Me.Debtor_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_ContactName" (Origin)

#Region "Debtor_Individual (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design-mode sample is False, the same as a debtor who is not an individual.
            If Bootstrapper.IsDesignMode Then Return False
            LOGDebug(Me, "Debtor_Individual", "")
            ' With no debtor, the null-conditional result is Nothing, which converts to False for
            ' the Boolean return. A missing debtor is therefore indistinguishable from a
            ' non-individual one.
            Return Me.Debtor_DebtorLK?.Individual
        End Get
    End Property


    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_Individual", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' Only a user-code Hide, or an unrecognised answer, can make this field invisible.
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_Individual" (Origin)

#Region "Debtor_ContactCategory (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The sample category 1 is non-zero, so the field stays visible in Edit mode at design
            ' time.
            If Bootstrapper.IsDesignMode Then Return 1
            LOGDebug(Me, "Debtor_ContactCategory", "")
            ' The Integer return turns a Nothing result into 0, so a missing debtor reads as
            ' category 0.
            Return Me.Debtor_DebtorLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Category 0, including the missing-debtor case, hides the field in Edit
                        ' mode.
                        If Me.Debtor_ContactCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_ContactCategory" (Origin)

#Region "Debtor_Title (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' The placeholder is ten characters long, matching MaxLength 10 on the attribute.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            LOGDebug(Me, "Debtor_Title", "")
            ' Passes the debtor's title through unformatted. There is no Formatted getter, so the
            ' UI shows the raw value.
            Return Me.Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_Title", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' An empty or Nothing title hides the field only in Edit mode.
                        If Me.Debtor_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_Title" (Origin)

#Region "Debtor_FirstName (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            ' Returns a placeholder in design mode, before any logging or lookup.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            LOGDebug(Me, "Debtor_FirstName", "")
            ' Nothing when no debtor is loaded.
            Return Me.Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_FirstName", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Because Nothing equals "" in VB string comparison, this one test covers
                        ' both a missing debtor and a blank first name.
                        If Me.Debtor_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_FirstName" (Origin)

#Region "Debtor_LastName (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            ' The design-time sample follows the same "(Name Value)" pattern as the other text
            ' fields.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            LOGDebug(Me, "Debtor_LastName", "")
            ' Read directly from Debtor_DebtorLK on every access, not cached, so it reflects
            ' whatever debtor is current.
            Return Me.Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_LastName", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Hides a blank surname only while editing.
                        If Me.Debtor_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_LastName" (Origin)

#Region "Address Section"

    ''' <summary>
    ''' The address fields below follow the same value, Label and Visible pattern, with the
    ''' attribute tying each to a tblContact column and its maximum length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            ' Design-mode placeholder for the first address line.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            LOGDebug(Me, "Debtor_AddressLine1", "")
            ' Each access logs a debug line before the lookup, so binding refreshes show up as
            ' repeated log output.
            Return Me.Debtor_DebtorLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A blank or missing first line hides the field in Edit mode. Each address
                        ' line is checked on its own.
                        If Me.Debtor_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            ' Design-mode placeholder for the second address line.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            LOGDebug(Me, "Debtor_AddressLine2", "")
            ' Nothing for a missing debtor, as with the first line.
            Return Me.Debtor_DebtorLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' The second line is hidden in Edit mode when empty, independently of the
                        ' first line.
                        If Me.Debtor_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            ' Placeholder text for the town field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            LOGDebug(Me, "Debtor_Town", "")
            ' Returns Nothing when there is no debtor.
            Return Me.Debtor_DebtorLK?.Town
        End Get
    End Property


    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_Town", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Hides an empty town while editing.
                        If Me.Debtor_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            ' Design-mode placeholder for the county field.
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            LOGDebug(Me, "Debtor_County", "")
            ' Nothing when no debtor is loaded.
            Return Me.Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_County", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Empty counties are hidden in Edit mode and shown in other modes.
                        If Me.Debtor_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            ' The placeholder fits MaxLength 10 on the attribute.
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            LOGDebug(Me, "Debtor_PostCode", "")
            ' The raw post code is returned as stored, with no formatting step.
            Return Me.Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_PostCode", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Hides an empty post code in Edit mode.
                        If Me.Debtor_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property

#End Region ' Address Section

#Region "Debtor_Email (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            ' Design-mode placeholder for the email field.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            LOGDebug(Me, "Debtor_Email", "")
            ' Nothing when the debtor is missing.
            Return Me.Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_Email", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing or "" hides the email field in Edit mode.
                        If Me.Debtor_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get

    End Property


#End Region ' "Debtor_Email" (Origin)

#Region "Debtor_FinanceEmail (Origin)"
    ' Interface Property, Used in Design View,QA
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            ' Design-mode placeholder for the finance email field.
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            LOGDebug(Me, "Debtor_FinanceEmail", "")
            ' Read separately from Debtor_Email, so the two addresses can differ or either can be
            ' blank.
            Return Me.Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim lResult As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", lResult) Then Return lResult
            Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default Behaviour
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Hidden in Edit mode when blank, independently of whether Debtor_Email
                        ' has a value.
                        If Me.Debtor_FinanceEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' Reached only for a visibility answer other than Hide, Show or Notspecified.
            Return False
        End Get

    End Property


#End Region ' "Debtor_FinanceEmail" (Origin)
End Class
