' Exposes the fields of one invoice line, reached through Term4InvoiceLineID_DLInvoiceLineLK, as
' read-only display properties on the group member view model. Each field has a value property
' plus some of three companions: _Formatted, _Label and _Visible. The value property returns a
' placeholder in design mode and the type's default when the lookup is Nothing. Each companion
' first asks a per-field hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility)
' keyed by a string that repeats the property name, and uses built-in formatting, a language
' string or an empty-value rule only when the hook returns False or Notspecified. Nothing is
' cached: every read fetches the lookup again, so results follow whatever it holds at that moment.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel

#Region "Term4InvoiceLineID"

    ''' <summary>
    ''' Reads Cost from the invoice-line lookup each time it is asked; no copy is kept on this view
    ''' model.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term4InvoiceLineID_Cost() As Decimal
        Get
            ' In design mode a fixed placeholder of 1 is returned, so designers have a non-zero
            ' amount to lay out and the lookup is never touched.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            ' Because the property is Decimal, Return Nothing yields 0, so a missing invoice line
            ' and a zero cost look the same to callers and to the _Visible rule.
            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Cost
            End If
        End Get
    End Property

    ''' <summary>
    ''' The string shown for Cost comes from the formatting hook when it claims the field, and from
    ''' currency formatting otherwise.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted() As String
        Get
            Dim strValue As String = ""
            ' The hook's result is the decision; when it returns True, whatever it left in
            ' strValue is returned unchanged, even an empty string.
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_Cost",
                                            strValue) Then

                ' The "c" specifier uses the current culture, so 1234.5 becomes "$1,234.50" under
                ' en-US, and the 0 from a missing lookup still prints as a currency zero.
                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_Cost)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the label hook if it supplies one, else from the language table with
    ''' "Cost" as both key and fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Cost",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two tiers: an explicit Hide or Show from the hook always wins, and
    ''' only Notspecified falls through to the built-in empty-value rule below.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The default rule hides an empty field only in UpdateableView; every other view
                ' mode shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        ' Zero counts as empty. With Notspecified, UpdateableView and a cost of 0
                        ' the result is False, while the same 0 in another view mode gives True. A
                        ' missing lookup also hides the field here, since it reads as 0.
                        If (Me.Term4InvoiceLineID_Cost = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three handled cases, which
            ' then hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the lookup; the value itself is shown through the label and
    ''' visibility companions only, with no _Formatted form.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            ' Return Nothing in a Nullable(Of Guid) property gives an instance with HasValue
            ' False, which is what the _Visible rule tests.
            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Subsidy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Subsidy, resolved by the same hook-then-language-table order as every other label
    ''' here.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Subsidy",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier visibility as Cost, but emptiness for a Guid field means no value rather than
    ''' zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        ' A missing lookup and a stored null both leave HasValue False, so in
                        ' UpdateableView either hides the field.
                        If (Not Me.Term4InvoiceLineID_Subsidy.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from the lookup, with design placeholder 1 and 0 when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.SubsidyAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for SubsidyAmt unless the formatting hook provides its own string.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_SubsidyAmt",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_SubsidyAmt)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Subsidy Amt" is used only if both the hook and the language table lookup
    ''' produce nothing.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_SubsidyAmt",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In UpdateableView a SubsidyAmt of exactly 0 is hidden unless the hook forces Show.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Me.Term4InvoiceLineID_SubsidyAmt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid passed straight through from the lookup, with no value when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.SubsidyTransLineID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for SubsidyTransLineID; the fallback text spells out the words of the key.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_SubsidyTransLineID",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in UpdateableView when the Guid has no value, unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Not Me.Term4InvoiceLineID_SubsidyTransLineID.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the lookup; it is paired with Bursary1Amt further down, though neither
    ''' property reads the other.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Bursary1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "Bursary1" with fallback "Bursary 1".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Bursary1",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The same HasValue rule as the other Guid fields: no value plus UpdateableView plus
    ''' Notspecified gives False.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Not Me.Term4InvoiceLineID_Bursary1.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second bursary Guid, read the same way as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Bursary2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "Bursary2" with fallback "Bursary 2".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Bursary2",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on this field's own value, not on Bursary1 or either amount.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Not Me.Term4InvoiceLineID_Bursary2.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the first bursary; a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Bursary1Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for Bursary1Amt, so 50 prints with the culture's symbol and two decimals.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_Bursary1Amt",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_Bursary1Amt)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "Bursary1Amt" with fallback "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Bursary1Amt",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in UpdateableView when the amount is 0, even if Bursary1 has a value, because each
    ''' field checks only itself.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Me.Term4InvoiceLineID_Bursary1Amt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary, read from the lookup on every access.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Bursary2Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency formatting applies only when the hook returns False for
    ''' "Term4InvoiceLineID_Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_Bursary2Amt",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_Bursary2Amt)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "Bursary2Amt" with fallback "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Bursary2Amt",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The zero test is exact, so any non-zero amount, including a negative one, keeps the field
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Me.Term4InvoiceLineID_Bursary2Amt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for Remission; no value when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term4InvoiceLineID_Remission() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.Remission
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key and fallback text are both "Remission".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_Remission",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Remission is hidden in UpdateableView when it has no value and the hook does not force Show.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Not Me.Term4InvoiceLineID_Remission.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal remission amount from the lookup, 0 when absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.RemissionAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for RemissionAmt unless the hook formats it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_RemissionAmt",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_RemissionAmt)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "RemissionAmt" with fallback "Remission Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_RemissionAmt",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A RemissionAmt of 0 in UpdateableView hides the field when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Me.Term4InvoiceLineID_RemissionAmt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the discount code; the amount and description fields below are separate
    ''' reads of the same lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.DiscountCodeID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "DiscountCodeID" with fallback "Discount Code ID".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeID",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in UpdateableView when no discount code is set, unless the hook overrides.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Not Me.Term4InvoiceLineID_DiscountCodeID.HasValue) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal discount-code amount, 0 when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.DiscountCodeAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency formatting fallback for DiscountCodeAmt.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_DiscountCodeAmt",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_DiscountCodeAmt)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "DiscountCodeAmt" with fallback "Discount Code Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeAmt",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Zero hides this amount in UpdateableView whether or not a discount code is set.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        If (Me.Term4InvoiceLineID_DiscountCodeAmt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' String description capped at 255 characters by the editor attribute; the getter itself does
    ''' not truncate.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc() As String
        Get
            ' Design mode shows a readable placeholder that names the field instead of an empty
            ' string.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            ' For a String property Return Nothing passes a null reference up, so callers may get
            ' Nothing rather than an empty string.
            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.DiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback label is "Discount", shorter than the key "DiscountDsc".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_DiscountDsc",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Text visibility uses an empty-string test in place of the numeric or HasValue tests.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' lookup and an empty description hide the field in UpdateableView.
                        If (Me.Term4InvoiceLineID_DiscountDsc = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-character code, limited by MaxLength 1, that the _Formatted property below turns into
    ''' words.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType() As String
        Get
            ' Design mode uses "P", one of the two codes _Formatted recognises, so a designer sees
            ' "Percentage".
            If Bootstrapper.IsDesignMode Then Return "P"

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.SiblingDiscountType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter code into display text unless the formatting hook has already supplied
    ''' a string.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscountType",
                                            strValue) Then

                ' A Nothing code, which a missing lookup produces, yields an empty string before
                ' the Select is reached.
                If Me.Term4InvoiceLineID_SiblingDiscountType Is Nothing Then
                    strValue = ""
                Else
                    ' The comparison is exact and case-sensitive under VB's default binary
                    ' compare: "P" becomes "Percentage", "V" becomes "Value", and a lowercase "p"
                    ' would not match.
                    Select Case Me.Term4InvoiceLineID_SiblingDiscountType
                        Case "P"
                            strValue = "Percentage"
                        Case "V"
                            strValue = "Value"
                        ' Any other code, including an empty string, is shown as blank instead of
                        ' the raw letter.
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "SiblingDiscountType" with fallback "Sibling Discount Type".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscountType",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the type field as a whole; the two properties after it cover the individual
    ''' options.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        ' As with DiscountDsc, a Nothing or empty code hides the field in
                        ' UpdateableView, since VB equality treats Nothing as "".
                        If (Me.Term4InvoiceLineID_SiblingDiscountType = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Percentage" option of the type, under its own hook key; there is no value
    ''' to test, so Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level _Visible properties, no view-mode or empty-value rule
                    ' applies here.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Value" option, resolved the same way as the Percentage option: hidden
    ''' only on an explicit Hide or an unhandled hook result.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Value")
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
    ''' Single-precision value from the lookup; Return Nothing gives 0 for a Single, as it does for
    ''' a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                ' A missing lookup yields 0 here, which the _Visible rule then treats as empty.
                Return Nothing
            Else
                Return oLK.SiblingDiscountValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for SiblingDiscountValue when the formatting hook does not claim the field.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscountValue",
                                            strValue) Then

                ' Plain "{0}" formatting gives no currency symbol or fixed decimals, so 12.5 shows
                ' as "12.5" in a culture with a period separator and 10 shows as "10". This fits a
                ' value that may be a percentage or an amount.
                strValue = String.Format("{0}",
                                         Me.Term4InvoiceLineID_SiblingDiscountValue)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Language key "SiblingDiscountValue" with fallback "Sibling Discount Value".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscountValue",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Field-level visibility for SiblingDiscountValue, hiding a zero in UpdateableView when the
    ''' hook is Notspecified.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = Enums.ViewModeEnum.UpdateableView) Then
                        ' Compares the Single to exactly 0, so only a stored zero or a missing
                        ' lookup hides it.
                        If (Me.Term4InvoiceLineID_SiblingDiscountValue = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal sibling discount from the lookup, separate from SiblingDiscountValue and shown as
    ''' currency.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim oLK As LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK

            If oLK Is Nothing Then
                Return Nothing
            Else
                Return oLK.SiblingDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text unless the hook supplies a string; with no lookup this prints the culture's
    ''' zero amount.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscount",
                                            strValue) Then

                strValue = String.Format("{0:c}",
                                         Me.Term4InvoiceLineID_SiblingDiscount)
            End If

            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Label for SiblingDiscount, the last field in this region, resolved by the hook first and
    ''' then the language table with fallback "Sibling Discount".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscount",
                                      strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return strLabel
        End Get
    End Property

#End Region

End Class
