' Computes the net fee of an adjustment line by taking a chain of deductions off Cost in one of
' three configured orders, then deriving goods value and VAT. CalculateFee picks the order from
' the current configuration and calls each Calculate step in turn. Each step reads
' CalculationRunningAmount, which subtracts from Cost every amount that comes before that step in
' the same order. Because steps read amounts written by earlier steps, the call sequence in
' CalculateFee and the stage sequence in CalculationRunningAmount must match for each order.
' Bursary and plain discount amounts are subtracted but not computed here, so they carry whatever
' values they already hold.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region "Properties"
#End Region

#Region "IDataErrorInfo"

#End Region

#Region "Methods"

    Public Sub CalculateFee()
        ' PerformCalculation acts as a guard. It is cleared for the length of the run, so a call
        ' to CalculateFee made while the steps are setting properties sees False and returns at
        ' once. It is set back to True at the end.
        If PerformCalculation = True Then
            PerformCalculation = False

            ' Every order applies the discount code first and VAT last; the orders differ only in
            ' where subsidy and remission fall. A CalculationOrder outside 1 to 3 runs no step,
            ' but still raises the change notice and restores the flag.
            Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
                Case 1 ' Discount Code First
                    CalculateDiscountCode()
                    CalculateSubsidy()
                    CalculateSiblingDiscount()
                    CalculateMultiActivityDiscount()
                    CalculateRemission()

                    ' VAT has to come last because it reads the goods value left after every
                    ' deduction.
                    CalculateVAT()
                Case 2 ' Discount Code First
                    CalculateDiscountCode()
                    CalculateSubsidy()
                    CalculateRemission()
                    CalculateSiblingDiscount()
                    CalculateMultiActivityDiscount()

                    CalculateVAT()
                Case 3 ' Discount Code First
                    CalculateDiscountCode()
                    CalculateRemission()
                    CalculateSiblingDiscount()
                    CalculateMultiActivityDiscount()
                    CalculateSubsidy()

                    CalculateVAT()
            End Select

            ' Raised once, after all steps have run, rather than by each step.
            Me.RaisePropertyChanged("NettValue_Formatted")

            PerformCalculation = True
        End If
    End Sub

    ''' <summary>
    ''' Returns Cost less every amount applied before the given stage under the configured order.
    ''' For example, under order 1 with Cost 100, DiscountCodeAmt 10 and SubsidyAmt 20,
    ''' forSiblingDiscountValue gives 70. Under order 3 the subsidy is subtracted only from
    ''' forDiscount onward, so the same stage gives 90 less RemissionAmt and the bursaries.
    ''' </summary>
    Private Function CalculationRunningAmount(CalculationStage As XperiosEnums.CalculationStageEnum) As Decimal
        Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
            Case 1
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.forDiscountCode
                        Return Me.Cost
                    Case XperiosEnums.CalculationStageEnum.forSubsidyValue
                        Return Me.Cost - Me.DiscountCodeAmt
                    Case XperiosEnums.CalculationStageEnum.forSiblingDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.forMultiDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount
                    Case XperiosEnums.CalculationStageEnum.forRemissionValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount - Me.MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.forBursary1
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount - Me.MultiDiscount - Me.RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.forBursary2
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount - Me.MultiDiscount - Me.RemissionAmt - Me.Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.forDiscount
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount - Me.MultiDiscount - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.forGoods
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.SiblingDiscount - Me.MultiDiscount - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.Discount
                End Select
            Case 2
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.forDiscountCode
                        Return Me.Cost
                    Case XperiosEnums.CalculationStageEnum.forSubsidyValue
                        Return Me.Cost - Me.DiscountCodeAmt
                    Case XperiosEnums.CalculationStageEnum.forRemissionValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.forBursary1
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.forBursary2
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt - Me.Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.forSiblingDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.forMultiDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount
                    Case XperiosEnums.CalculationStageEnum.forDiscount
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount - Me.MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.forGoods
                        Return Me.Cost - Me.DiscountCodeAmt - Me.SubsidyAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount - Me.MultiDiscount - Me.Discount
                End Select
            Case 3
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.forDiscountCode
                        Return Me.Cost
                    Case XperiosEnums.CalculationStageEnum.forRemissionValue
                        Return Me.Cost - Me.DiscountCodeAmt
                    Case XperiosEnums.CalculationStageEnum.forBursary1
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.forBursary2
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.forSiblingDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.forMultiDiscountValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount
                    Case XperiosEnums.CalculationStageEnum.forSubsidyValue
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount - Me.MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.forDiscount
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount - Me.MultiDiscount - Me.SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.forGoods
                        Return Me.Cost - Me.DiscountCodeAmt - Me.RemissionAmt - Me.Bursary1Amt - Me.Bursary2Amt - Me.SiblingDiscount - Me.MultiDiscount - Me.SubsidyAmt - Me.Discount
                End Select
            ' An order other than 1 to 3 reaches the Return 0 below, so every step then works from
            ' a base of zero.
            Case Else
        End Select

        Return 0
    End Function

    Private Sub CalculateMultiActivityDiscount()
        ' With no parent invoice line, or when the parent's MultiDiscount is zero, the discount is
        ' cleared to 0.
        If DLInvoiceLineViewModel IsNot Nothing AndAlso DLInvoiceLineViewModel.MultiDiscount <> 0 Then
            Select Case Me.ServiceType_MultiActivityDiscountType
                ' "N", and any unknown type through Exit Sub, leave MultiDiscount holding its
                ' previous value.
                Case "N"
                Case "P"
                    ' A percentage of the running amount, using the Percent helper with 2 as its
                    ' last argument.
                    Me.MultiDiscount = (Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forMultiDiscountValue)).Percent(ServiceType_MultiActivityDiscountValue, 2)
                Case "V"
                    Me.MultiDiscount = Me.ServiceType_MultiActivityDiscountValue

                    ' A flat value may not exceed what is left. With a flat 15 and a running
                    ' amount of 10, MultiDiscount becomes 10.
                    If Me.MultiDiscount > Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forMultiDiscountValue) Then
                        Me.MultiDiscount = Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forMultiDiscountValue)
                    End If
                Case Else
                    Exit Sub
            End Select
        Else
            Me.MultiDiscount = 0
        End If
    End Sub

    Private Sub CalculateSubsidy()
        ' Credit adjustment entries skip the subsidy. SubsidyAmt is also left unchanged when
        ' Subsidy has no value.
        If UseAs <> UseAsEnum.DLCreditAdjustmentEntry Then

            If Me.Subsidy.HasValue Then
                ' Type "V" takes the flat value, and any other type is treated as a percentage of
                ' the running amount.
                Me.SubsidyAmt = If(Me.Subsidy_SubsidyType = "V", CDec(Me.Subsidy_SubsidyValue), (Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSubsidyValue)).Percent(Me.Subsidy_SubsidyValue, 2))

                ' The cap applies to both types. A flat 50 against a running amount of 30 becomes
                ' 30.
                If Me.SubsidyAmt > Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSubsidyValue) Then
                    Me.SubsidyAmt = Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSubsidyValue)
                End If
            End If

        End If
    End Sub

    Private Sub CalculateSiblingDiscount()
        ' Gated on the parent invoice line in the same way as the multi-activity discount. It is
        ' cleared to 0 when that line is missing or has no sibling discount.
        If DLInvoiceLineViewModel IsNot Nothing AndAlso DLInvoiceLineViewModel.SiblingDiscount <> 0 Then
            ' Unlike the multi-activity discount, the type and rate come from the global
            ' configuration, not the service type. "N" zeroes the amount, while an unknown type
            ' leaves it as it was.
            Select Case XperiosViewModel.CurrentConfiguration.SiblingDiscountType
                Case "N"
                    Me.SiblingDiscount = 0
                Case "P"
                    Me.SiblingDiscount = Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSiblingDiscountValue).Percent(XperiosViewModel.CurrentConfiguration.SiblingDiscount, 2)
                Case "V" 'flat sibling disc 
                    Me.SiblingDiscount = XperiosViewModel.CurrentConfiguration.SiblingDiscount

                    If Me.SiblingDiscount > Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSiblingDiscountValue) Then
                        Me.SiblingDiscount = Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forSiblingDiscountValue)
                    End If
                Case Else
            End Select
        Else
            Me.SiblingDiscount = 0
        End If

        ' Raised on every path, including when the discount was cleared.
        Me.RaisePropertyChanged("SiblingDiscount_Visible")
    End Sub

    Private Sub CalculateRemission()
        ' With no remission lookup, the remission amount is reset to 0.
        If Remission_RemissionLK Is Nothing Then
            Me.RemissionAmt = 0
            Return
        End If

        ' A "V" remission is not recomputed here, so RemissionAmt keeps its current value.
        If Me.Remission_RemissionLK.RemissionType = "V" Then
            Return
        End If

        ' Unlike the other percentage steps, the remission result is not capped against the
        ' running amount.
        Me.RemissionAmt = (Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forRemissionValue)).Percent(Me.Remission_RemissionLK.RemissionValue, 2)
    End Sub

    Private Sub CalculateDiscountCode()
        ' No discount code means no discount, so its amount is zeroed.
        If DiscountCodeID Is Nothing Then
            DiscountCodeAmt = 0
            Return
        End If

        If DiscountCodeID_DiscountCodeLK.DiscountCodeType = "V" Then
            DiscountCodeAmt = DiscountCodeID_DiscountCodeLK.DiscountCodeValue
            ' Capping at Cost is the same as capping at the running amount, because the discount
            ' code is the first stage in every order.
            If DiscountCodeAmt > Cost Then
                DiscountCodeAmt = Cost
            End If
        Else
            ' For the discount code stage the running amount is simply Cost.
            DiscountCodeAmt = (Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forDiscountCode)).Percent(DiscountCodeID_DiscountCodeLK.DiscountCodeValue, 2)
        End If
    End Sub

    Private Sub CalculateVAT()
        ' The goods value is what remains after every deduction in the configured order, including
        ' the bursaries and discount not computed in this class.
        Me.GoodsValue = Me.CalculationRunningAmount(XperiosEnums.CalculationStageEnum.forGoods) 'Calculation Order Change (182)

        ' When VAT is switched off, VATValue is forced to 0 rather than left stale. Otherwise it
        ' is the VAT rate's percentage of the goods value.
        Me.VATValue = If(XperiosViewModel.CurrentConfiguration.UseVAT, (Me.GoodsValue).Percent(Me.VATRate, 2), 0)
    End Sub


    Friend Shared Sub LoadModesAndLookups(SVM As DLAdjustmentViewModel)
    End Sub
#End Region

#Region "Commands"


#End Region

End Class
