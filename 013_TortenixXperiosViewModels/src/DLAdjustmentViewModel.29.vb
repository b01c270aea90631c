' Works out how much of the object's Cost is left after a chosen point in a chain of eight
' deductions. The order of that chain comes from the shared configuration's CalculationOrder. Each
' call reads XperiosViewModel.CurrentConfiguration afresh and picks one of three fixed sequences.
' It then treats the requested stage as a position in that sequence and subtracts every amount up
' to that position. Nothing is cached between calls, so the result follows the current property
' values and configuration.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModel

#Region "Methods"

    ''' <summary>
    ''' Calculates the running cost based on the current calculation stage
    ''' </summary>
    ''' <param name="CalculationStage">The current calculation stage</param>
    ''' <returns>Decimal representing the cost at the given stage of calculation</returns>
    Private Function CalculationRunningAmount(CalculationStage As Models.XperiosEnums.CalculationStageEnum) As Decimal

        ' Only orders 1, 2 and 3 are handled; any other value skips every branch and ends at the
        ' final Return Nothing, which yields 0.
        Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
            ' Order 1 deducts DiscountCodeAmt, SubsidyAmt, SiblingDiscount, MultiDiscount,
            ' RemissionAmt, Bursary1Amt, Bursary2Amt, then Discount, and each stage name lists
            ' exactly the amounts removed so far.
            Case 1
                Select Case CalculationStage
                    ' CostOnly returns the untouched Cost under all three orders.
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt
                    ' Example: Cost 100, DiscountCodeAmt 10, SubsidyAmt 20 gives 100 - 10 - 20 =
                    ' 70 here.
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
                ' Order 2 moves SiblingDiscount and MultiDiscount after the bursaries. Here the
                ' enum values serve only as step positions, so a stage name no longer says which
                ' amounts are gone.
                Select Case CalculationStage
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt
                    ' Third step in this order: despite its name, only DiscountCodeAmt and
                    ' SubsidyAmt are removed.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDisc
                        Return Cost - DiscountCodeAmt - SubsidyAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt
                    ' Sixth step; with the figures above plus RemissionAmt 5 and the rest 0, this
                    ' gives 100 - 10 - 20 - 5 = 65 rather than 70 under order 1.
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
                ' Order 3 pushes SubsidyAmt to just before Discount: DiscountCodeAmt,
                ' RemissionAmt, Bursary1Amt, Bursary2Amt, SiblingDiscount, MultiDiscount,
                ' SubsidyAmt, Discount.
                Select Case CalculationStage
                    Case Models.XperiosEnums.CalculationStageEnum.CostOnly
                        Return Cost
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDisc
                        Return Cost - DiscountCodeAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission
                        Return Cost - DiscountCodeAmt - RemissionAmt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt
                    ' Same figures give 100 - 10 - 5 = 85 here, since SubsidyAmt is not deducted
                    ' until the eighth step.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsidy
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDisc
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount
                    ' Seventh step in this order, not the second as in orders 1 and 2.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2Amt
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt
                    ' The last stage subtracts all eight amounts under every order, so its total
                    ' does not depend on CalculationOrder; only the intermediate stages differ.
                    Case Models.XperiosEnums.CalculationStageEnum.CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2AmtLessDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt - Discount
                End Select
        End Select


        ' Reached when CalculationOrder is not 1 to 3 or the stage matches no case; Nothing
        ' converts to 0D for a Decimal, so callers get zero rather than an exception.
        Return Nothing

    End Function

#End Region

End Class
