' Exposes read-only columns of the term-5 invoice line lookup record,
' Term5InvoiceLineID_DLInvoiceLineLK, on the hire view model, each with a raw value and, around
' it, a display label, a visibility flag and, for amounts, a currency string. Each value getter
' returns a fixed placeholder while Bootstrapper.IsDesignMode is True and otherwise reads the
' matching member through the ?. operator. The label, formatted and visible properties first
' consult a user-code hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility),
' passing the column's name as a string key. They fall back to built-in defaults only when the
' hook declines. The default visibility reads both ViewMode and the value getter, so a visible
' flag can change whenever either of them changes.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Display text for the cost. The UserGetFormattedValue hook gets the first chance, and when it
    ''' declines, the numeric Term5InvoiceLineID_Cost is formatted with the "c" currency specifier
    ''' in the current culture. For example, 12.5 becomes "£12.50" under en-GB or "$12.50" under
    ''' en-US.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
        Get
            Dim value As String = ""
            ' The hook's Boolean result alone decides the path: on True, whatever value holds
            ' after the call is returned unchanged, even if it is still the empty starting string;
            ' only False triggers the currency fallback.
            If UserGetFormattedValue("Term5InvoiceLineID_Cost", value) = False Then
                value = $"{Term5InvoiceLineID_Cost:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Column heading for the cost. A label produced by the UserGetLabelDsc hook wins; otherwise
    ''' the language lookup is asked with the key "Cost" and the display text "Cost".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
        Get
            Dim label As String = ""
            ' The string passed in starts empty, so on True the heading is whatever the hook left
            ' in label after the call.
            If UserGetLabelDsc("Term5InvoiceLineID_Cost", label) = False Then
                label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
        Get
            ' Visibility is resolved in layers: an explicit Hide or Show from the user-code hook
            ' is final, Notspecified falls through to the default rule below, and any other result
            ' hides the column.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default rule: outside Search mode the column is always shown. In Search mode
                    ' it is shown only for a non-zero cost, so 0 hides it while 25 or even -5 keep
                    ' it visible.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any hook result other than the three handled values lands here and hides the
                ' column rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy reference taken from the invoice line lookup record, tagged for the editor with the
    ''' table string "tblDLInvoiceLine" and the column string "Subsidy". As a Guid? it can be
    ''' Nothing, which the visibility check below relies on.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
        Get
            ' In design mode a fixed placeholder Guid is returned before the lookup is read, so
            ' the lookup is never touched there. Because the placeholder is not Nothing, the
            ' search-view visibility rule also shows the column in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional ?. yields Nothing when the lookup record itself is Nothing,
            ' instead of raising a NullReferenceException.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

    ''' <summary>
    ''' Heading for the subsidy column: the hook's label if it supplies one, otherwise the language
    ''' lookup for key "Subsidy" with display text "Subsidy".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Subsidy", label) = False Then
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
        Get
            ' Same layered decision as the cost column, but the subsidy is a Guid? reference, so
            ' the search-mode default tests for Nothing instead of zero.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode a Nothing subsidy hides the column and any Guid, the
                    ' design-mode placeholder included, shows it; in other modes it is always
                    ' shown.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_Subsidy) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Hook results other than Hide, Show and Notspecified hide the column.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount from the same lookup record that backs Term5InvoiceLineID_Subsidy, so the
    ''' reference and its amount are read from one source. The editor tag names the column
    ''' "SubsidyAmt".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the Formatted property renders a sample
            ' currency string such as "£1.00" and the search-view rule treats the column as having
            ' a value.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property

    ''' <summary>
    ''' Display text for the subsidy amount: the hook's text when UserGetFormattedValue returns
    ''' True, otherwise the amount in current-culture currency, e.g. 40 becomes "£40.00" under
    ''' en-GB.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            ' The fallback reads the value getter again, so it follows design mode and the current
            ' lookup record at the moment the text is requested.
            If UserGetFormattedValue("Term5InvoiceLineID_SubsidyAmt", value) = False Then
                value = $"{Term5InvoiceLineID_SubsidyAmt:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the subsidy amount; the fallback uses key "SubsidyAmt" with the spaced display
    ''' text "Subsidy Amt".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_SubsidyAmt", label) = False Then
                label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            ' An explicit Hide or Show from the hook decides outright; Notspecified applies the
            ' zero test in Search mode; anything else hides.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Search mode shows the column only when the amount differs from 0, so 0 hides
                    ' it while 15.75 shows it; other modes always show it.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_SubsidyAmt = 0 Then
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
    ''' Reference to a subsidy transaction line held on the invoice line lookup. As a Guid? it is
    ''' Nothing when the lookup record is missing, and the editor tag names the column
    ''' "SubsidyTransLineID".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' The placeholder Guid returned in design mode stops the lookup from being read and
            ' counts as a value for the search-view visibility test.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    ''' <summary>
    ''' Heading for the subsidy transaction line; the fallback key is "SubsidyTransLineID" and the
    ''' display text "Subsidy Trans Line ID".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_SubsidyTransLineID", label) = False Then
                label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            ' Visibility follows the hook first; only a Notspecified answer reaches the default
            ' rule, which for this Guid? column checks for Nothing.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode the column appears only when a transaction line reference is
                    ' present; in every other mode it appears regardless of the value.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_SubsidyTransLineID) Then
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
    ''' First bursary reference from the invoice line lookup. It pairs with
    ''' Term5InvoiceLineID_Bursary1Amt, which reads its amount from the same record.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
        Get
            ' Design mode short-circuits to the placeholder Guid, so the lookup record is not
            ' needed to render this column.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Heading for the first bursary; the fallback passes key "Bursary1" with display text "Bursary
    ''' 1".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Bursary1", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
        Get
            ' Hook answer Hide or Show is final. Notspecified leads to the Nothing test in Search
            ' mode, and any other answer hides.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode, Nothing hides the column and a present Guid shows it;
                    ' non-search modes always show it.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_Bursary1) Then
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
    ''' Second bursary reference, read from the same lookup record as the first. Its amount is
    ''' exposed separately as Term5InvoiceLineID_Bursary2Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A Nothing lookup record propagates through ?. as a Nothing reference, which hides
            ' the column under the search-mode default.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' Heading for the second bursary; the fallback uses key "Bursary2" and display text "Bursary
    ''' 2".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Bursary2", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
        Get
            ' Same three-way resolution as Bursary1: an explicit hook answer wins, Notspecified
            ' applies the default, and anything else hides.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_Bursary2) Then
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
    ''' Amount of the first bursary from the lookup record, returned as a Decimal and tagged for the
    ''' editor with column "Bursary1Amt".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' Returning 1 in design mode gives the formatted and visible properties a non-zero
            ' sample to work with.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Bursary 1 amount as text. The hook's result is used when it returns True; otherwise the
    ''' value is formatted as currency, e.g. 250 gives "£250.00" under en-GB.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_Bursary1Amt", value) = False Then
                value = $"{Term5InvoiceLineID_Bursary1Amt:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the first bursary amount; the fallback key is "Bursary1Amt" with display text
    ''' "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Bursary1Amt", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            ' Hide and Show from the hook are final, and unlisted results hide. Notspecified in
            ' Search mode hides a zero amount and shows any other, negative amounts included.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_Bursary1Amt = 0 Then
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
    ''' Amount of the second bursary, read through ?. from the lookup record and tagged with column
    ''' "Bursary2Amt".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Bursary 2 amount as text: the hook's text if it reports True, else the current-culture
    ''' currency form of the Decimal.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_Bursary2Amt", value) = False Then
                value = $"{Term5InvoiceLineID_Bursary2Amt:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the second bursary amount; the fallback passes key "Bursary2Amt" with display
    ''' text "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Bursary2Amt", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' In Search mode with no hook decision, a Bursary2Amt of 0 hides the column and 30
            ' shows it; outside Search mode it always shows.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_Bursary2Amt = 0 Then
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
    ''' Remission reference from the invoice line lookup, a Guid? that is Nothing when the lookup
    ''' record is Nothing. Its amount is Term5InvoiceLineID_RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term5InvoiceLineID_Remission As Guid?
        Get
            ' The design-mode placeholder Guid keeps the designer away from the lookup and counts
            ' as a present value for search visibility.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' Heading for the remission; the fallback passes key "Remission" with display text
    ''' "Remission".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Remission", label) = False Then
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
        Get
            ' The hook's Hide or Show is final; Notspecified tests the reference for Nothing in
            ' Search mode; any other result hides.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_Remission) Then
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
    ''' Remission amount from the lookup record, tagged for the editor with column "RemissionAmt".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    ''' <summary>
    ''' Remission amount as text: the hook's value when it returns True, otherwise "c" formatting in
    ''' the current culture, e.g. 12.5 becomes "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_RemissionAmt", value) = False Then
                value = $"{Term5InvoiceLineID_RemissionAmt:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the remission amount; the fallback key is "RemissionAmt" and the display text
    ''' "Remission Amt".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_RemissionAmt", label) = False Then
                label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            ' Default visibility in Search mode depends on the amount being non-zero; the
            ' design-mode value 1 therefore shows it in the designer.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_RemissionAmt = 0 Then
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
    ''' Discount code reference from the lookup record, a Guid? tagged with column "DiscountCodeID".
    ''' Its amount and description are Term5InvoiceLineID_DiscountCodeAmt and
    ''' Term5InvoiceLineID_DiscountDsc.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no lookup record, the ?. operator returns Nothing, and the search-view rule
            ' then hides this column.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' Heading for the discount code; the fallback passes key "DiscountCodeID" with display text
    ''' "Discount Code ID".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            ' The hook decides first. Notspecified in Search mode shows the column only when a
            ' discount code Guid is present; other modes always show it.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If IsNothing(Term5InvoiceLineID_DiscountCodeID) Then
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
    ''' Amount tied to the discount code, read from the same lookup record and tagged with column
    ''' "DiscountCodeAmt".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    ''' <summary>
    ''' Discount code amount as text: the hook's result if it returns True, else the amount as
    ''' current-culture currency.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", value) = False Then
                value = $"{Term5InvoiceLineID_DiscountCodeAmt:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the discount code amount; the fallback uses key "DiscountCodeAmt" and display
    ''' text "Discount Code Amt".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            ' Hide and Show from the hook win; Notspecified in Search mode hides an amount of
            ' exactly 0; other hook results hide.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_DiscountCodeAmt = 0 Then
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
    ''' Free-text discount description, tagged with column "DiscountDsc" and MaxLength 255. The
    ''' getter returns the lookup text as is, and this property itself applies no length limit.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a readable sample text, which is non-empty and so also passes
            ' the search-view visibility test.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DiscountDsc Value)"
            End If
            ' A missing lookup record gives Nothing here rather than an empty string.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback uses key "DiscountDsc" but display text "Discount", the same display text as
    ''' the Term5InvoiceLineID_Discount label. Both columns can therefore show the same heading
    ''' unless a hook or the language lookup tells them apart.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            ' The hook decides first, then the default rule applies, here testing the description
            ' for emptiness rather than zero or Nothing.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing and "" as equal, so in Search mode both a
                    ' missing lookup record and an empty description hide the column.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_DiscountDsc = "" Then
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
    ''' Sibling discount amount from the lookup record, a Decimal tagged with column
    ''' "SiblingDiscount".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Sibling discount as text: the hook's text when it returns True, otherwise "c" formatting,
    ''' e.g. 7.5 becomes "£7.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", value) = False Then
                value = $"{Term5InvoiceLineID_SiblingDiscount:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the sibling discount; the fallback key is "SiblingDiscount" and the display text
    ''' "Sibling Discount".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", label) = False Then
                label = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            ' Explicit Hide or Show from the hook is final. Notspecified in Search mode hides a
            ' zero sibling discount, and other results hide.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_SiblingDiscount = 0 Then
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
    ''' Multi discount amount from the lookup record, tagged with column "MultiDiscount".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Multi discount as text, either from the hook or formatted as current-culture currency when
    ''' the hook returns False.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", value) = False Then
                value = $"{Term5InvoiceLineID_MultiDiscount:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the multi discount; the fallback passes key "MultiDiscount" with display text
    ''' "Multi Discount".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", label) = False Then
                label = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            ' Same rule as the other amounts: in Search mode with no hook decision, 0 hides the
            ' column and any non-zero value such as 3 shows it.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_MultiDiscount = 0 Then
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
    ''' Discount amount from the lookup record, tagged with column "Discount". It is a separate
    ''' member from the sibling, multi and discount-code amounts above, and no total is computed
    ''' here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Discount as text: the hook's text when it returns True, otherwise the Decimal in
    ''' current-culture currency format.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_Discount", value) = False Then
                value = $"{Term5InvoiceLineID_Discount:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the discount amount; the fallback passes key "Discount" with display text
    ''' "Discount", matching the DiscountDsc fallback text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Discount", label) = False Then
                label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
        Get
            ' The hook's Hide or Show is final; Notspecified in Search mode needs a non-zero
            ' discount to show; unlisted results hide.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_Discount = 0 Then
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
    ''' Delivery charge from the invoice line lookup, a Decimal tagged with column "DeliveryCharge".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' The design-mode value 1 makes the designer show a sample charge such as "£1.00" and
            ' keeps the column visible in search layouts.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    ''' <summary>
    ''' Delivery charge as text: the hook's result when UserGetFormattedValue returns True, else the
    ''' charge as currency, e.g. 4.99 becomes "$4.99" under en-US.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_DeliveryCharge", value) = False Then
                value = $"{Term5InvoiceLineID_DeliveryCharge:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Heading for the delivery charge; the fallback key is "DeliveryCharge" with display text
    ''' "Delivery Charge".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_DeliveryCharge", label) = False Then
                label = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Defines whether this column is visible.
    ''' If set to CheckVisibilityEnum.Notspecified then the system default check is performed instead.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            ' Last column with the same layering: the hook's Hide or Show is final, Notspecified
            ' defers to the default rule, and anything else hides.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode a delivery charge of 0 hides the column and any other value
                    ' shows it; all other view modes show it unconditionally.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        'On a search view only show the column if it at least has one value.
                        If Term5InvoiceLineID_DeliveryCharge = 0 Then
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

End Class
