Imports Tortenix.Xperios.ClassExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ClientSystemMessageContext
Imports Tortenix.Xperios.Core.ServerSystemMessageContext
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DLInvoiceLineStorageModel

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' Returns the amount a stage is applied to, which is Cost less every deduction that comes
    ''' before that stage in the configured order. For example, in the first order with Cost
    ''' 100, DiscountCodeAmt 10 and SubsidyAmt 20, the sibling discount stage works on 70. The
    ''' Select branches define the order, not the enum names.
    ''' </summary>
    Private Function CalculationRunningAmount(ByVal CalculationStage As XperiosEnums.CalculationStageEnum) As Decimal

        ' Each stage reads the deductions already stored, so the Calculate routines must run
        ' in the configured order. Otherwise a stage subtracts stale earlier amounts.
        Select Case CurrentConfiguration.CalculationOrder
            Case XperiosConfigurationModel.CalculationOrderEnum.CostAdjustmentAttendance_Adjustment_Subsidy_SiblingDiscount_MultiActivityDiscount_RemissionAmt_Bursary1_Bursary_DiscountCodeAmt
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.SiblingDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt

                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount

                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.ScholarshipBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.SpecialBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.DiscretionaryBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.VAT
                        ' Discount is the last deduction before VAT in every order.
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt - Discount

                End Select

            Case XperiosConfigurationModel.CalculationOrderEnum.CostAdjustmentAttendance_DiscountCodeAmt_Subsidy_Remission_Bursary1_Bursary2_SiblingDiscount_MultiActivityDiscount
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt

                    Case XperiosEnums.CalculationStageEnum.ScholarshipBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.SpecialBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.SiblingDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount

                    Case XperiosEnums.CalculationStageEnum.DiscretionaryBursary
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.VAT
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - Discount

                End Select

            ' In this order the subsidy is taken after the sibling and multi-activity
            ' discounts, not second.
            Case XperiosConfigurationModel.CalculationOrderEnum.CostAdjustmentAttendance_DiscountCodeAmt_Remission_Bursary1_Subsidy_Bursary2_SiblingDiscount_MultiActivityDiscount
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.DiscountCode
                        Return Cost

                    Case XperiosEnums.CalculationStageEnum.Remission
                        Return Cost - DiscountCodeAmt

                    Case XperiosEnums.CalculationStageEnum.ScholarshipBursary
                        Return Cost - DiscountCodeAmt - RemissionAmt

                    Case XperiosEnums.CalculationStageEnum.SpecialBursary
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt

                    Case XperiosEnums.CalculationStageEnum.SiblingDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt

                    Case XperiosEnums.CalculationStageEnum.MultiDiscount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount

                    Case XperiosEnums.CalculationStageEnum.Subsidy
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount

                    Case XperiosEnums.CalculationStageEnum.DiscretionaryBursary
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt

                    Case XperiosEnums.CalculationStageEnum.VAT
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt - Discount

                    Case Else
                        Return Nothing

                End Select

        End Select

        ' Reached by an unrecognised order or stage. Nothing becomes 0 for a Decimal result,
        ' so any fixed deduction capped against the running amount drops to 0.
        Return Nothing

    End Function

End Class
