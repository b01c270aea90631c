' Presents one pupil activity's fee breakdown (cost, discounts, subsidy, remission, delivery,
' bursaries, goods, VAT and nett) to a bound view. Each amount is read from CalculationOutput when
' one is set, otherwise from the stored DLInvoiceLineViewModel, and is zero when neither exists.
' Each amount has companion members: a currency string, a language-lookup label, a visibility flag
' and, for some, a tooltip. Visibility prefers the invoice line and otherwise falls back to
' PupilActivityViewModel or CalculationOutput, depending on the amount. Setting the three source
' objects does not notify the derived members, so RefreshFinancialDisplay must be called
' afterwards for views to re-read them.
Imports Tortenix.Xperios.Models

Partial Public Class ActivityFinanceViewModel
    Inherits BaseViewModel
    'Private member variables

    Private m_CalculationOutput As CalculationOutput
    ''' <summary>
    ''' The three view models below, together with CalculationOutput, are the only sources every
    ''' derived amount, flag and label reads from; none of them is required, and each getter copes
    ''' with Nothing.
    ''' </summary>
    Private m_PupilActivityViewModel As PupilActivityViewModel
    Private m_DLInvoiceViewModel As DLInvoiceViewModel
    Private m_DLInvoiceLineViewModel As DLInvoiceLineViewModel

    'Public properties

    Public Property CalculationOutput As CalculationOutput
        Get
            Return m_CalculationOutput
        End Get
        Set(value As CalculationOutput)
            ' The notification is raised only when ChangePropertyValue reports a change; the
            ' derived amounts still need RefreshFinancialDisplay.
            If ChangePropertyValue(m_CalculationOutput, value, "") Then
                RaisePropertyChanged("CalculationOutput")
            End If
        End Set
    End Property

    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            If ChangePropertyValue(m_DLInvoiceViewModel, value, "") Then
                RaisePropertyChanged("DLInvoiceViewModel")
                ' Invoiced is computed from this property alone, so it is re-announced whenever
                ' the invoice view model changes.
                RaisePropertyChanged("Invoiced")
            End If
        End Set
    End Property
    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_DLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(m_DLInvoiceLineViewModel, value, "") Then
                RaisePropertyChanged("DLInvoiceLineViewModel")
            End If
        End Set
    End Property
    Public Property PupilActivityViewModel As PupilActivityViewModel
        Get
            Return m_PupilActivityViewModel
        End Get
        Set(value As PupilActivityViewModel)
            If ChangePropertyValue(m_PupilActivityViewModel, value, "") Then
                RaisePropertyChanged("PupilActivityViewModel")
            End If
        End Set
    End Property


    Public ReadOnly Property Invoiced As Boolean
        Get
            ' Only the invoice view model decides this; an invoice line view model being set
            ' without it still gives False.
            Return (DLInvoiceViewModel IsNot Nothing)
        End Get
    End Property

    'Costs
    Public ReadOnly Property Cost As Decimal
        Get
            ' A live calculation always wins over the stored invoice line. For example, FeeApplied
            ' of 12.50 with a line Cost of 10 returns 12.50. Every amount below follows this same
            ' order.
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.FeeApplied
            End If
            ' The null-conditional yields Nothing when no invoice line is attached, so the If
            ' falls back to zero instead of throwing.
            Return If(DLInvoiceLineViewModel?.Cost, 0.0)
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            ' The "c" format uses the current culture's currency symbol and decimals, so the same
            ' value can display differently on another locale.
            Return String.Format("{0:c}", Cost)
        End Get
    End Property
    Public Shared ReadOnly Property Cost_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property
    Public Shared ReadOnly Property Cost_Visible As Boolean
        Get
            ' Shared and constant, so cost is shown whatever this instance holds.
            Return True
        End Get
    End Property
    Public Shared ReadOnly Property Cost_ToolTip As String
        Get
            ' The lookup key is Fee_ToolTip, not a Cost key, so translations must be stored under
            ' that name.
            Return XperiosLanguage.GetLanguageString("Fee_ToolTip", "Enter Fee")
        End Get
    End Property


    'Discounts. Linked to Set 7
    Public ReadOnly Property Discount As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                ' The calculated discount is read from DiscountAmtApplied; the stored line's field
                ' is Discount.
                Return CalculationOutput.DiscountAmtApplied
            End If
            Return If(DLInvoiceLineViewModel?.Discount, 0.0)
        End Get
    End Property
    Public ReadOnly Property Discount_Formatted As String
        Get
            Return String.Format("{0:c}", Discount)
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            ' Unlike most labels, this is per instance and taken from the pupil activity's
            ' description, so it is Nothing when no PupilActivityViewModel is set.
            Return PupilActivityViewModel?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                ' Shown when the line carries a nonzero discount or any description text. In VB a
                ' Nothing string compares equal to "", so a missing description counts as empty.
                Return (DLInvoiceLineViewModel.Discount <> 0) Or (DLInvoiceLineViewModel.DiscountDsc <> "")
            Else
                ' AndAlso stops before the pupil activity is touched when it is Nothing; the inner
                ' Or evaluates both tests.
                Return (PupilActivityViewModel IsNot Nothing) AndAlso (PupilActivityViewModel.Discount <> 0 Or PupilActivityViewModel.DiscountDsc <> "")
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.SubsidyAmtApplied
            End If
            ' The invoice line keeps the subsidy under the same name, SubsidyAmt.
            Return If(DLInvoiceLineViewModel?.SubsidyAmt, 0.0)
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Return String.Format("{0:c}", SubsidyAmt)
        End Get
    End Property
    Public Shared ReadOnly Property SubsidyAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.SubsidyAmt <> 0)
            Else
                ' This branch tests only whether a subsidy is set, so a subsidy of 0 is shown
                ' here. With a line holding 0 it is hidden.
                Return (PupilActivityViewModel IsNot Nothing) AndAlso (PupilActivityViewModel.Subsidy.HasValue)
            End If
        End Get
    End Property


    'Remission. Linked to Set 8
    Public ReadOnly Property RemissionAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.RemissionAmtApplied
            End If
            Return If(DLInvoiceLineViewModel?.RemissionAmt, 0.0)
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Return String.Format("{0:c}", RemissionAmt)
        End Get
    End Property
    Public Shared ReadOnly Property RemissionAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.RemissionAmt <> 0)
            Else
                ' As with subsidy, a remission set to 0 is visible without an invoice line and
                ' hidden with one.
                Return (PupilActivityViewModel IsNot Nothing) AndAlso PupilActivityViewModel.Remission.HasValue
            End If
        End Get
    End Property

    'MultiActivity AmtApplied 
    Public ReadOnly Property MultiDiscount As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.MultiActivityDiscountAmtApplied
            End If
            ' The calculated value comes from MultiActivityDiscountAmtApplied; the line field is
            ' MultiDiscount.
            Return If(DLInvoiceLineViewModel?.MultiDiscount, 0.0)
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", MultiDiscount)
        End Get
    End Property
    Public Shared ReadOnly Property MultiDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.MultiDiscount <> 0)
            Else
                ' Without an invoice line, visibility depends on the calculation, not on the pupil
                ' activity, so it is hidden when neither source is set.
                Return (CalculationOutput IsNot Nothing) AndAlso (CalculationOutput.MultiActivityDiscountAmtApplied <> 0)
            End If
        End Get
    End Property
    Public Shared ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("MultiDiscountAmt_ToolTip", "Enter MultiDiscountAmt")
        End Get
    End Property
    'SiblingDiscount AmtApplied 
    Public ReadOnly Property SiblingDiscount As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.SiblingDiscountAmtApplied
            End If
            ' The stored line field is SiblingDiscount; the calculated one is
            ' SiblingDiscountAmtApplied.
            Return If(DLInvoiceLineViewModel?.SiblingDiscount, 0.0)
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", SiblingDiscount)
        End Get
    End Property
    Public Shared ReadOnly Property SiblingDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.SiblingDiscount <> 0)
            Else
                ' Same fallback as the multi-activity discount: a calculated amount of 0, or no
                ' calculation at all, hides it.
                Return (CalculationOutput IsNot Nothing) AndAlso (CalculationOutput.SiblingDiscountAmtApplied <> 0)
            End If
        End Get
    End Property
    Public Shared ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Sibling Discount")
        End Get
    End Property


    'Delivery. Linked to Set 16  
    Public ReadOnly Property DeliveryAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DeliveryAmtApplied
            End If
            ' The invoice line stores this amount as DeliveryCharge, not DeliveryAmt.
            Return If(DLInvoiceLineViewModel?.DeliveryCharge, 0.0)
        End Get
    End Property
    Public ReadOnly Property DeliveryAmt_Formatted As String
        Get
            Return String.Format("{0:c}", DeliveryAmt)
        End Get
    End Property
    Public Shared ReadOnly Property DeliveryAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DeliveryAmt", "DeliveryAmt")
        End Get
    End Property
    Public ReadOnly Property DeliveryAmt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.DeliveryCharge <> 0)
            Else
                ' Delivery is hidden when no nonzero amount is available from either source.
                Return (CalculationOutput IsNot Nothing) AndAlso (CalculationOutput.DeliveryAmtApplied <> 0)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property DeliveryAmt_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DeliveryAmt_ToolTip", "Enter DeliveryAmt")
        End Get
    End Property

    'Bursary1. Linked to Set 22
    Public ReadOnly Property Bursary1Amt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.Bursary1AmtApplied
            End If
            ' Both bursaries read the calculation's AppliedAmt fields first and the line's
            ' BursaryNAmt fields second.
            Return If(DLInvoiceLineViewModel?.Bursary1Amt, 0.0)
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Return String.Format("{0:c}", Bursary1Amt)
        End Get
    End Property
    Public Shared ReadOnly Property Bursary1Amt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary1Amt")
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.Bursary1Amt <> 0)
            Else
                ' Bursary 1 has no tooltip member; visibility uses the same line-then-calculation
                ' rule as delivery.
                Return (CalculationOutput IsNot Nothing) AndAlso (CalculationOutput.Bursary1AmtApplied <> 0)
            End If
        End Get
    End Property

    'Bursary2. Linked to Set 23
    Public ReadOnly Property Bursary2Amt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.Bursary2AmtApplied
            End If
            Return If(DLInvoiceLineViewModel?.Bursary2Amt, 0.0)
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Return String.Format("{0:c}", Bursary2Amt)
        End Get
    End Property
    Public Shared ReadOnly Property Bursary2Amt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary2Amt")
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                Return (Me.DLInvoiceLineViewModel.Bursary2Amt <> 0)
            Else
                Return (CalculationOutput IsNot Nothing) AndAlso (CalculationOutput.Bursary2AmtApplied <> 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Named with "Applied", unlike the other tooltip members, so a binding must use this exact
    ''' name.
    ''' </summary>
    Public Shared ReadOnly Property Bursary2AmtApplied_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary2Amt")
        End Get
    End Property
    ' DiscountCodeAmt. Linked to Set 24
    Public ReadOnly Property DiscountCodeAmt As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.DiscountCodeAmtApplied
            End If
            ' The line field shares the property's name, DiscountCodeAmt.
            Return If(DLInvoiceLineViewModel?.DiscountCodeAmt, 0.0)
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Return String.Format("{0:c}", DiscountCodeAmt)
        End Get
    End Property
    Public Shared ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "DiscountCodeAmt")
        End Get 
    End Property
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            If Me.DLInvoiceLineViewModel IsNot Nothing Then
                ' Visibility depends on whether a discount code is recorded, not on the amount, so
                ' a code worth 0 is still shown.
                Return (DLInvoiceLineViewModel.DiscountCodeID.HasValue)
            Else
                ' Without a line, the pupil activity's DiscountCodeID decides; no pupil activity
                ' hides it.
                Return (PupilActivityViewModel IsNot Nothing) AndAlso (PupilActivityViewModel.DiscountCodeID.HasValue)
            End If
        End Get
    End Property
    Public Shared ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt_ToolTip", "Enter DiscountCodeAmt")
        End Get
    End Property

    '----- Totals -------------------------------

    'GoodsValue. Linked to Set 10
    Public ReadOnly Property GoodsValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                ' Goods value comes from GoodsAmtApplied when calculated.
                Return CalculationOutput.GoodsAmtApplied
            End If
            Return If(DLInvoiceLineViewModel?.GoodsValue, 0.0)
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Return String.Format("{0:c}", GoodsValue)
        End Get
    End Property
    Public Shared ReadOnly Property GoodsValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get 
    End Property
    Public Shared ReadOnly Property GoodsValue_Visible As Boolean
        Get
            ' Goods value is always shown, even when it is zero.
            Return True
        End Get
    End Property
    Public Shared ReadOnly Property GoodsValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Goods Value")
        End Get
    End Property

    'VATValue. Linked to Set 13
    Public ReadOnly Property VATValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                Return CalculationOutput.VATAmtApplied
            End If
            ' 0D is a Decimal literal; the other fallbacks use 0.0, a Double literal.
            Return If(DLInvoiceLineViewModel?.VATValue, 0D)
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Return String.Format("{0:c}", VATValue)
        End Get
    End Property
    Public Shared ReadOnly Property VATValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    Public Shared ReadOnly Property VATValue_Visible As Boolean
        Get
            ' Shared and read from the current global configuration, so VAT visibility is the same
            ' for every instance and changes only when that configuration does.
            Return XperiosViewModel.CurrentConfiguration.UseVAT
        End Get
    End Property
    Public Shared ReadOnly Property VATValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
        End Get
    End Property


    Public ReadOnly Property NettValue As Decimal
        Get
            If CalculationOutput IsNot Nothing Then
                ' Nett value takes NettFeeApplied when calculated, and the line's NettValue
                ' otherwise.
                Return CalculationOutput.NettFeeApplied
            End If
            Return If(DLInvoiceLineViewModel?.NettValue, 0.00)
        End Get
    End Property
    Public ReadOnly Property NettValue_Formatted As String
        Get
            Return String.Format("{0:c}", NettValue)
        End Get
    End Property
    Public Shared ReadOnly Property NettValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue", "NettValue")
        End Get
    End Property
    Public Shared ReadOnly Property NettValue_Visible As Boolean
        Get
            ' Nett value follows the same VAT switch, so both columns appear or disappear
            ' together.
            Return XperiosViewModel.CurrentConfiguration.UseVAT
        End Get
    End Property
    Public Shared ReadOnly Property NettValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue_ToolTip", "Enter NettValue")
        End Get
    End Property

    ''' <summary>
    ''' Raises change notifications for the formatted amounts, the visibility flags,
    ''' DeliveryAmt_Formatted and Discount_Label. The raw Decimal amounts and the shared labels are
    ''' not raised, so views should bind the formatted members to pick up new values. Call it after
    ''' changing CalculationOutput, DLInvoiceLineViewModel or PupilActivityViewModel.
    ''' </summary>
    Protected Friend Sub RefreshFinancialDisplay()
        RaisePropertyChanged("Cost_Formatted")
        RaisePropertyChanged("GoodsValue_Formatted")
        RaisePropertyChanged("GoodsValue_Visible")
        RaisePropertyChanged("VATValue_Formatted")

        RaisePropertyChanged("NettValue_Visible")
        RaisePropertyChanged("NettValue_Formatted")

        ' Remission and subsidy depend on both the calculation and the line, so their text is
        ' refreshed with the rest.
        RaisePropertyChanged("RemissionAmt_Formatted")
        RaisePropertyChanged("SubsidyAmt_Formatted")
        RaisePropertyChanged("DiscountCodeAmt_Formatted")
        RaisePropertyChanged("SiblingDiscount_Visible")
        RaisePropertyChanged("SiblingDiscount_Formatted")

        RaisePropertyChanged("SiblingDiscount_Visible")
        ' The multi and sibling flags depend on CalculationOutput when no line is set, so they
        ' must be refreshed after a new calculation.
        RaisePropertyChanged("MultiDiscount_Visible")
        RaisePropertyChanged("MultiDiscount_Formatted")

        RaisePropertyChanged("NettValue_Formatted")
        RaisePropertyChanged("Bursary1Amt_Formatted")
        RaisePropertyChanged("Bursary2Amt_Formatted")
        RaisePropertyChanged("Discount_Formatted")

        'Visibility
        RaisePropertyChanged("Cost_Visible")
        ' Some of these flags are shared and depend on configuration rather than on this instance,
        ' but raising them lets views re-read the current setting.
        RaisePropertyChanged("GoodsValue_Visible")
        RaisePropertyChanged("VATValue_Visible")

        RaisePropertyChanged("NettValue_Visible")
        ' Remission, subsidy and discount code visibility read the pupil activity when no line
        ' exists, so these are needed after the pupil activity changes.
        RaisePropertyChanged("RemissionAmt_Visible")
        RaisePropertyChanged("SubsidyAmt_Visible")
        RaisePropertyChanged("DiscountCodeAmt_Visible")

        RaisePropertyChanged("SiblingDiscount_Visible")
        RaisePropertyChanged("MultiDiscount_Visible")

        RaisePropertyChanged("NettValue_Visible")
        ' Bursary visibility follows the line first and the calculation second, so it can change
        ' when either source changes.
        RaisePropertyChanged("Bursary1Amt_Visible")
        RaisePropertyChanged("Bursary2Amt_Visible")
        RaisePropertyChanged("Discount_Visible")

        ' Delivery visibility and the delivery amount are raised here.
        RaisePropertyChanged("DeliveryAmt_Visible")
        RaisePropertyChanged("DeliveryAmt_Formatted")
        ' The discount label comes from the pupil activity, whose setter does not announce it, so
        ' it is refreshed here.
        RaisePropertyChanged("Discount_Label")

    End Sub

End Class
