' Exposes the term-2 invoice line's subsidy, bursary, remission and discount fields to the view as
' read-only properties of the group member view model. Each one reads through the
' Term2InvoiceLineID_DLInvoiceLineLK lookup object, which may be Nothing. Every field follows one
' pattern: a value getter returns a fixed sample in design mode and otherwise the lookup's value
' (Nothing, or zero for numbers, when absent). A _Label getter prefers a user-code label and falls
' back to XperiosLanguage, and an optional _Formatted getter prefers user-code formatting. The
' _Visible getters ask UserCodeCheckVisibility using the field's own name and, under
' ByUserCodeOnly, re-read the value getter, so Display-mode visibility depends on the loaded line.
' Nothing here writes state; results change only when the lookup object, ViewMode or the user-code
' answers change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "VIEW: TERM #2"

#Region "View: Term2InvoiceLineID_DLInvoiceLineLK"


#Region "LK: Term2InvoiceLineID_DLInvoiceLineLK"

#Region "Property: Term2InvoiceLineID_Cost"

    ''' <summary>
    ''' Visibility for the Cost field: No hides it and Yes shows it outright. ByUserCodeOnly shows
    ''' it in any ViewMode other than Display, and in Display only when the Cost value differs from
    ''' zero. For example, a line with Cost 0 is hidden in Display mode, while the same line in
    ''' another mode is shown so the field stays editable or reviewable.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Cost")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match, so any other enum value hides the field.
            Return False
        End Get
    End Property

#End Region


#Region "Property: Term2InvoiceLineID_Subsidy"

    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy As Guid?
        Get
            ' In the designer there is no loaded invoice line, so a fixed Guid is returned
            ' instead. Because it is not Nothing, Term2InvoiceLineID_Subsidy_Visible reports True
            ' under ByUserCodeOnly in Display mode, and the field appears in design previews.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null-conditional read yields Nothing both when the lookup object is Nothing and
            ' when its Subsidy is unset, so callers cannot tell those two cases apart.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Label As String
        Get
            Dim strLabel As String = ""

            ' When UserGetLabelDsc reports True, whatever strLabel holds after the call is
            ' returned unchanged. Only a False result falls back to the language lookup, passing
            ' the key Subsidy and the default text beside it.
            If UserGetLabelDsc("Term2InvoiceLineID_Subsidy", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' For Guid fields ByUserCodeOnly tests for Nothing rather than zero. In Display mode a line
    ''' with no Subsidy reference hides the field, any set Guid shows it, and every other mode shows
    ''' it regardless.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Subsidy")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Subsidy IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Any visibility answer outside No, Yes and ByUserCodeOnly ends here and hides the
            ' field.
            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_SubsidyAmt"

    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' Design mode returns 1 so the _Formatted getter has a non-zero sample to render. It
            ' also keeps the field on screen, because the _Visible getter hides a zero amount in
            ' Display mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' If supplies 0D whenever the lookup or its SubsidyAmt is Nothing. This property
            ' therefore never returns Nothing, and the zero tests below treat a missing line the
            ' same as a zero amount.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim strValue As String = ""

            ' User-code formatting wins when UserGetFormattedValue returns True. Otherwise the
            ' {0:c} currency format of the current culture is applied; for example, 12.5 becomes
            ' $12.50 under en-US and 0 becomes $0.00.
            If UserGetFormattedValue("Term2InvoiceLineID_SubsidyAmt", strValue) = False Then
                strValue = String.Format("{0:c}", Term2InvoiceLineID_SubsidyAmt)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyAmt", strLabel) = False Then
                ' The key SubsidyAmt and the text Subsidy Amt go to
                ' XperiosLanguage.GetLanguageString, and its result replaces the empty string set
                ' above.
                strLabel = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Amount fields compare with zero. Under ByUserCodeOnly in Display mode, a SubsidyAmt of 0
    ''' hides the field, and so does a missing lookup, which the getter reads as 0. A value of 25.00
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyAmt")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_SubsidyTransLineID"

    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads SubsidyTransLineID from the same lookup object. Like the other Guid fields, it
            ' passes Nothing through without substituting a default.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property


#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyTransLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Display mode with ByUserCodeOnly shows this field only when the lookup carries a
    ''' SubsidyTransLineID; every other mode shows it regardless of the value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyTransLineID")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_SubsidyTransLineID IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_Bursary1"

    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1 As Guid?
        Get
            ' Returns the same fixed Guid as the other reference fields in design mode, which is
            ' enough to satisfy the IsNot Nothing test in Term2InvoiceLineID_Bursary1_Visible.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property


#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Label As String
        Get
            Dim strLabel As String = ""

            ' A True result from UserGetLabelDsc means the user-code label replaces the language
            ' text entirely; the two sources are never combined.
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The name Term2InvoiceLineID_Bursary1 is passed to UserCodeCheckVisibility, so user code can
    ''' decide this field separately from Bursary2 and from the bursary amounts.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Bursary1 IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_Bursary2"

    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Bursary2 is read independently of Bursary1, so either may be set while the other is
            ' Nothing, and each is shown or hidden on its own value.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property


#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Display mode under ByUserCodeOnly, a line holding only Bursary1 shows Bursary1 and hides
    ''' this field, because this check looks only at Bursary2.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Bursary2 IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_Bursary1Amt"

    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Coalesces to 0D like the other amount getters. A Bursary1 reference may therefore be
            ' set while its amount reads 0; in that case, under ByUserCodeOnly in Display mode,
            ' Bursary1 shows and Bursary1Amt hides.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim strValue As String = ""

            ' With no user-code override, 150 is rendered as $150.00 under en-US. The symbol and
            ' separators follow the current culture of the running thread, not anything stored on
            ' the invoice line.
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary1Amt", strValue) = False Then
                strValue = String.Format("{0:c}", Term2InvoiceLineID_Bursary1Amt)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A negative amount such as -10 is not zero, so it shows under ByUserCodeOnly in Display mode;
    ''' only an exact 0 hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_Bursary2Amt"

    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Returns 0D when there is no lookup, so Term2InvoiceLineID_Bursary2Amt_Formatted
            ' renders a zero currency string rather than failing on Nothing.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim strValue As String = ""

            ' The override name matches the property name, so user code formatting Bursary2Amt
            ' does not affect Bursary1Amt or the other amounts.
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary2Amt", strValue) = False Then
                strValue = String.Format("{0:c}", Term2InvoiceLineID_Bursary2Amt)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same zero rule as the other amounts: Display mode with ByUserCodeOnly hides a Bursary2Amt of
    ''' 0 and shows any other value; non-Display modes always show it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_Remission"

    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term2InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Remission is a Guid reference read straight from the lookup, with Nothing meaning
            ' either no lookup or no remission recorded.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property


#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_Remission_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Remission", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Under ByUserCodeOnly in Display mode, only a set Remission Guid keeps the field visible.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_Remission IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_RemissionAmt"

    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' A missing lookup and a recorded zero remission both come back as 0D, and both hide
            ' Term2InvoiceLineID_RemissionAmt in Display mode under ByUserCodeOnly.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim strValue As String = ""

            ' Falls back to currency format; a RemissionAmt of 0.5 renders as $0.50 under en-US.
            If UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", strValue) = False Then
                strValue = String.Format("{0:c}", Term2InvoiceLineID_RemissionAmt)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Only ByUserCodeOnly looks at the value; a Yes answer shows the field even when RemissionAmt
    ''' is 0.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_DiscountCodeID"

    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' DiscountCodeID follows the Guid pattern: Nothing when the lookup is absent or no
            ' code is recorded.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property


#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Display mode under ByUserCodeOnly, the discount code reference is shown only when the
    ''' line has one.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_DiscountCodeID IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_DiscountCodeAmt"

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Coalesces a missing DiscountCodeAmt to 0D, so the visibility and formatting getters
            ' below never see Nothing.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim strValue As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", strValue) = False Then
                ' Currency formatting again; for example, 7.25 becomes $7.25 under en-US unless
                ' user code supplies its own text.
                strValue = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A DiscountCodeAmt of 0 hides the field in Display mode under ByUserCodeOnly, even when
    ''' Term2InvoiceLineID_DiscountCodeID is set and visible.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        If Term2InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_DiscountDsc"

    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-empty placeholder string, so the text field renders
                ' sample content and also passes the empty-string test in its _Visible getter.
                Return "(DiscountDsc Value)"
            End If

            ' Unlike the numeric getters, this one does not coalesce: a missing lookup or an unset
            ' DiscountDsc returns Nothing to the binding.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", strLabel) = False Then
                ' The fallback label text is Discount rather than a spaced form of the key
                ' DiscountDsc.
                strLabel = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        ' The VB = operator on strings treats Nothing as equal to "". In Display
                        ' mode under ByUserCodeOnly, a missing description and an empty one both
                        ' hide the field, while a single space shows it.
                        If Term2InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_SiblingDiscountType ('P', 'V')"

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns P, one of the two codes the _Formatted getter translates, so
                ' the designer shows Percentage.
                Return "P"
            End If

            ' Returns the raw one-character code, or Nothing when there is no lookup; translation
            ' to readable text happens only in the _Formatted getter.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim strValue As String = ""

            ' Without a user-code override, P maps to Percentage, V to Value, and Nothing or any
            ' other code to an empty string. An unexpected code such as X therefore renders blank
            ' rather than raw.
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", strValue) = False Then
                If Term2InvoiceLineID_SiblingDiscountType Is Nothing Then
                    strValue = ""
                Else
                    Select Case Term2InvoiceLineID_SiblingDiscountType
                        Case "P"
                            strValue = "Percentage"
                        Case "V"
                            strValue = "Value"
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    If ViewMode = ViewModeEnum.Display Then
                        ' As with DiscountDsc, Nothing compares equal to "" here, so a line with
                        ' no type code hides the field in Display mode under ByUserCodeOnly.
                        If Term2InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Percentage choice of the type code. Unlike the field getters,
    ''' ByUserCodeOnly shows it in every ViewMode without looking at the current code, so the
    ''' Percentage and Value options stay available together. Only a No answer, or an unmatched one,
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Percentage")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the Percentage option for the V code. It is asked under its own name, so user code
    ''' can hide one option while keeping the other.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Value")
                Case CheckVisibilityEnum.No
                    Return False

                Case CheckVisibilityEnum.Yes
                    Return True

                Case CheckVisibilityEnum.ByUserCodeOnly
                    Return True

            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region "Property: Term2InvoiceLineID_SiblingDiscountValue"

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Coalesces to 0.0F. The value is a Single, unlike the Decimal amount fields, so it
            ' carries binary floating-point precision; for example, 0.1 is stored only
            ' approximately.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim strValue As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", strValue) = False Then
                ' Formatted with plain {0} rather than {0:c}, so no currency symbol is added
                ' whether SiblingDiscountType is P or V. For example, 12.5 renders as 12.5, with
                ' the decimal separator taken from the current culture.
                strValue = String.Format("{0}", Term2InvoiceLineID_SiblingDiscountValue)
            End If

            Return strValue
        End Get
    End Property

#Region "Label/Visible"

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim strLabel As String = ""

            ' The label follows the same rule as the others: a True result from UserGetLabelDsc
            ' keeps the user-code text, and only False falls back to XperiosLanguage.
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountValue", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return strLabel
        End Get
    End Property


#End Region

#End Region

#End Region

#End Region

#End Region

End Class
