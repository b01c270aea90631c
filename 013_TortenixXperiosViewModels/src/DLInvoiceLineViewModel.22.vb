' Gives the remaining Cost of the object after a requested stage of an eight-step deduction chain.
' The chain's order is set by XperiosViewModel.CurrentConfiguration.CalculationOrder. Each call
' reads that setting, chooses one of three fixed subtraction sequences, and maps the stage to a
' step within it. The returned figure is Cost less every amount at or before that step. No state
' is held between calls, so changing the configuration or any amount property changes the next
' result.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceLineViewModel

#Region "Methods"

    ''' <summary>
    ''' Calculates the running cost based on the current calculation stage
    ''' </summary>
    ''' <param name="CalculationStage">The current calculation stage</param>
    ''' <returns>Decimal representing the cost at the given stage of calculation</returns>
    Private Function CalculationRunningAmount(CalculationStage As Models.XperiosEnums.CalculationStageEnum) As Decimal

        ' Handles orders 1, 2 and 3 only; another value leaves both Selects and returns the 0
        ' produced by Return Nothing.
        Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
            ' Order 1 subtracts in the sequence DiscountCodeAmt, SubsidyAmt, SiblingDiscount,
            ' MultiDiscount, RemissionAmt, Bursary1Amt, Bursary2Amt, Discount, matching the stage
            ' names one for one.
            Case 1
                Select Case CalculationStage
                    ' Every order returns plain Cost for CostOnly.
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt
                    ' Example: Cost 200, DiscountCodeAmt 20, SubsidyAmt 50 gives 200 - 20 - 50 =
                    ' 130.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsidy
                        Return Cost - DiscountCodeAmt - SubsidyAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDisc
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDisc
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2Amt
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2AmtLessDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt - Discount
                End Select
                '########################################################################################################################
            Case 2
                ' Order 2 places SiblingDiscount and MultiDiscount after Bursary2Amt. The stage
                ' values mark step positions only, so names and deducted amounts diverge.
                Select Case CalculationStage
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt
                    ' Third step here, so just DiscountCodeAmt and SubsidyAmt are taken off.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDisc
                        Return Cost - DiscountCodeAmt - SubsidyAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt
                    ' Sixth step; with the example above and RemissionAmt and both bursaries at 0,
                    ' this still gives 130, but any remission or bursary would lower it below the
                    ' order-1 figure.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsidy
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDisc
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2Amt
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2AmtLessDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - Discount
                End Select
                '########################################################################################################################
            Case 3
                ' Order 3 runs DiscountCodeAmt, RemissionAmt, Bursary1Amt, Bursary2Amt,
                ' SiblingDiscount, MultiDiscount, SubsidyAmt, Discount, leaving SubsidyAmt until
                ' the eighth step.
                Select Case CalculationStage
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDisc
                        Return Cost - DiscountCodeAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission
                        Return Cost - DiscountCodeAmt - RemissionAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt
                    ' With the same example this returns 200 - 20 = 180, because SubsidyAmt has
                    ' not yet been subtracted.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsidy
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDisc
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount
                    ' Seventh step under this order, covering everything except SubsidyAmt and
                    ' Discount.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2Amt
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt
                    ' All eight amounts are removed at the final stage in each order, so the end
                    ' total matches across orders; only the running figures before it change.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2AmtLessDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt - Discount
                End Select
        End Select


        ' Falls through to here for an unhandled order or stage; Nothing becomes 0D for a Decimal,
        ' so no exception is raised.
        Return Nothing

    End Function

#End Region

End Class
