''' <summary>
''' Holds the results of a fee calculation: each applied amount (fee, discounts, subsidy, remission,
''' bursaries, delivery, goods, VAT rate and amount, deposit, nett fee), a description, a narrative
''' and a first-period flag; with no initialisers, decimals start at zero, strings at Nothing and
''' FirstPeriod at False.
''' </summary>
Public Class CalculationOutput
    Public Property FeeApplied As Decimal
    Public Property DiscountAmtApplied As Decimal
    Public Property SubsidyAmtApplied As Decimal
    Public Property RemissionAmtApplied As Decimal
    Public Property MultiActivityDiscountAmtApplied As Decimal
    Public Property SiblingDiscountAmtApplied As Decimal
    Public Property DeliveryAmtApplied As Decimal
    Public Property Bursary1AmtApplied As Decimal
    Public Property Bursary2AmtApplied As Decimal
    Public Property DiscountCodeAmtApplied As Decimal
    Public Property GoodsAmtApplied As Decimal
    Public Property VATRateApplied As Decimal
    Public Property VATAmtApplied As Decimal
    Public Property NettFeeApplied As Decimal
    Public Property DepositAmtApplied As Decimal
    Public Property CalcDescriptionApplied As String
    Public Property NarrativeApplied As String
    Public Property FirstPeriod As Boolean

End Class
