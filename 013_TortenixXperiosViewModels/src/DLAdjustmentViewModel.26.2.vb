' Works out a line's deductions and its VAT one step at a time. Each Calculate method sets one
' amount from the running amount that CalculationRunningAmount returns for its stage, which is
' Cost less every amount that comes earlier in the configured calculation order. The running
' amount reads whatever the earlier amounts currently hold, so the figures agree only when the
' methods are called in the stage order of the active CalculationOrder, ending with CalculateVAT.
' Fixed-value discount code, subsidy, sibling and multi-activity amounts are capped at the amount
' left at their stage.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy


Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region ":: V A R S"
    ''' <summary>
    ''' Returns Cost minus the amounts of every stage that comes before CalculationStage in the
    ''' chosen order; the stage's own amount is not subtracted. For an order other than 1, 2 or 3,
    ''' or a stage not listed under that order, no Return is reached and the function gives the
    ''' Decimal default of 0.
    ''' </summary>
    Private Function CalculationRunningAmount(CalculationStage As XperiosEnums.CalculationStageEnum) As Decimal

        Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder

            ' Order 1 runs DiscountCode, Subsidy, Sibling, MultiDiscount, Remission, Bursary1,
            ' Bursary2, Discount, then VAT. For example, with Cost 100, DiscountCodeAmt 10 and
            ' SubsidyAmt 5, the Sibling stage sees 85.
            Case 1

                Select Case CalculationStage

                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.Sibling
                        Return Cost - DiscountCodeAmt - SubsidyAmt


                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount


                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.Bursary1
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.Bursary2
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.Discount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.VAT
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt - Discount

                End Select

            ' Order 2 moves Remission and both bursaries ahead of Sibling and MultiDiscount, so
            ' those two discounts are taken from what is left after remission and bursaries.
            Case 2

                Select Case CalculationStage

                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt

                    Case XperiosEnums.CalculationStageEnum.Bursary1
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.Bursary2
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.Sibling
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount

                    Case XperiosEnums.CalculationStageEnum.Discount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.VAT
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - Discount

                End Select


            ' Order 3 also moves Subsidy back to just before Discount, so the subsidy is worked
            ' out on the amount left after every other reduction except Discount.
            Case 3

                Select Case CalculationStage

                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.Bursary1
                        Return Cost - DiscountCodeAmt - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.Bursary2
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.Sibling
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.Discount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt

                    Case XperiosEnums.CalculationStageEnum.VAT
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt - Discount

                End Select

        End Select


    End Function

    ''' <summary>
    ''' Calculate Multi Activity Discount Here
    ''' </summary>
    Private Sub CalculateMultiActivityDiscount()

        ' N clears MultiDiscount. Any type other than N, P or V leaves it as it already stands.
        Select Case MultiDiscountType

            Case "N"
                MultiDiscount = 0

            Case "P"
                ' The percentage is taken from what remains at the MultiDiscount stage, so the
                ' stages before it have already reduced its base.
                MultiDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.MultiDiscount), MultiDiscountValue, 2)

            Case "V"
                ' A fixed value is capped at the running amount, so with 30 left and a value of
                ' 50, MultiDiscount becomes 30.
                MultiDiscount = MultiDiscountValue

                If MultiDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.MultiDiscount) Then
                    MultiDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.MultiDiscount)
                End If

        End Select


    End Sub


    ''' <summary>
    ''' Calculates Subsidy Agent Discount - Used by Zendevio
    ''' </summary>
    Private Sub CalculateSubsidy()

        ' Without a subsidy, SubsidyAmt keeps whatever value it already holds rather than being
        ' reset.
        If Subsidy.HasValue Then

            ' Type V uses the stored value converted to Decimal; any other type is treated as a
            ' percentage of the amount remaining at the Subsidy stage.
            SubsidyAmt =
                If(Subsidy_SubsidyType = "V", CDec(Subsidy_SubsidyValue),
                DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy), Subsidy_SubsidyValue, 2))

            ' The cap applies to both the fixed and the percentage result, so SubsidyAmt is never
            ' more than the amount remaining at its stage.
            If SubsidyAmt > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy) Then
                SubsidyAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets SiblingDiscount only when ApplySiblingDiscount is on: N gives 0, P gives a percentage
    ''' of the Sibling-stage running amount, V gives a fixed value capped at that amount, and any
    ''' other type leaves the current figure.
    ''' </summary>
    Private Sub CalculateSiblingDiscount()

        If ApplySiblingDiscount Then

            Select Case SiblingDiscountType

                Case "N"
                    SiblingDiscount = 0
                Case "P"
                    SiblingDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Sibling), SiblingDiscountValue, 2)
                Case "V"
                    SiblingDiscount = SiblingDiscountValue

                    If SiblingDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Sibling) Then
                        SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Sibling)
                    End If

            End Select

        Else
            ' Turning the flag off always clears the discount, so later stages no longer subtract
            ' it.
            SiblingDiscount = 0
        End If

        'Here we force the visibility property if it has not already been forced
        RaisePropertyChanged("SiblingDiscount_Visible")

    End Sub


    ''' <summary>
    ''' Take the values 
    ''' </summary>
    Private Sub CalculateRemission()

        ' With no remission lookup, RemissionAmt is cleared so that later running amounts subtract
        ' no remission.
        If Remission_RemissionLK Is Nothing Then
            RemissionAmt = 0
            Exit Sub
        End If

        Select Case Remission_RemissionLK.RemissionType

            Case "V"


            ' Every remission type other than V is read as a percentage of the amount remaining at
            ' the Remission stage.
            Case Else
                RemissionAmt = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Remission), Remission_RemissionLK.RemissionValue, 2)

        End Select

    End Sub


    ''' <summary>
    ''' The discount code is the first stage in all three orders, so its running amount is simply
    ''' Cost.
    ''' </summary>
    Private Sub CalculateDiscountCode()

        If DiscountCodeID Is Nothing Then
            DiscountCodeAmt = 0
        ElseIf DiscountCodeID_DiscountCodeLK.DiscountCodeType = "V" Then

            DiscountCodeAmt = DiscountCodeID_DiscountCodeLK.DiscountCodeValue

            ' Capping at Cost is the same as capping at the DiscountCode stage amount, since that
            ' stage subtracts nothing; a value of 120 on a Cost of 100 gives 100.
            If DiscountCodeAmt > Cost Then
                DiscountCodeAmt = Cost
            End If

        Else
            ' Any type other than V is taken as a percentage of the DiscountCode running amount,
            ' which is Cost.
            DiscountCodeAmt = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.DiscountCode), DiscountCodeID_DiscountCodeLK.DiscountCodeValue, 2)
        End If

    End Sub

    ''' <summary>
    ''' Runs last: GoodsValue takes the amount left after every deduction, Discount included, and
    ''' VATValue is derived from it.
    ''' </summary>
    Private Sub CalculateVAT()
        Const Staging As XperiosEnums.CalculationStageEnum = XperiosEnums.CalculationStageEnum.VAT

        'Applies always (Regardless of VAT/Excusive )
        GoodsValue = CalculationRunningAmount(Staging)

        'Applies Specifically for VAT Exclusive
        VATValue = If(XperiosViewModel.CurrentConfiguration.UseVAT, DecimalExtensions.Percent(GoodsValue, VATRate, 2), 0)
    End Sub

#End Region


#Region ":: P R O P E R T I E S"


#End Region


#Region ":: P U B L I C :: "


#End Region



#Region ":: M E T H O D S"


#End Region


#Region ":: P R O T E C T E D="


#End Region

#Region ":: E V E N T S"


#End Region

#Region ":: C O M M A N D S"


#End Region

End Class
