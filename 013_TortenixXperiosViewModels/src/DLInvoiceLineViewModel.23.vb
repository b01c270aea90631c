Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' The order of the Calculate calls must match the running-amount table for the same
    ''' CalculationOrder, because each step reads amounts that earlier steps have set.
    ''' </summary>
    Public Sub CalculateFee()
        If PerformCalculation Then
            'Can cause recursive infinite loops so always disable recalculation 
            '(can be called mid-calculation and should not restart calculation only restart on propertychange)
            PerformCalculation = False
            ' Other UseAs values skip every calculation and raise no property change. They only
            ' restore PerformCalculation.
            If UseAs = UseAsEnum.DLDebitAdjustmentEntry _
            Or UseAs = UseAsEnum.DLCreditAdjustmentEntry _
            Or UseAs = UseAsEnum.TuitionApplicantInvoiceLine _
            Or UseAs = UseAsEnum.GroupMembershipInvoiceLine _
            Or UseAs = UseAsEnum.DLInvoiceLine Then
                ' A CalculationOrder other than 1, 2 or 3 runs no step, but the nett value change
                ' is still raised.
                Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder

                    Case 1
                        'DC, Subsidy, Sibling, Multi, Remission,VAT
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateRemission()
                        CalculateVAT()

                    Case 2
                        'DC, Subsidy, Remission, Sibling, Multi, VAT
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateVAT()

                    Case 3
                        'DC, Remission, Sibling, Multi, Subsidy, VAT
                        CalculateDiscountCode()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateSubsidy()
                        CalculateVAT()

                End Select
                ' Only an invoice line refreshes its parent's totals. Adjustment entries refresh
                ' their own nett value only.
                If UseAs = UseAsEnum.DLInvoiceLine Then
                    ParentCollection.ParentViewModel.RaisePropertyChanged("LineGoodsTotal_Formatted")
                    ParentCollection.ParentViewModel.RaisePropertyChanged("LineVATTotal_Formatted")
                    ParentCollection.ParentViewModel.RaisePropertyChanged("LineTransValueTotal_Formatted")

                End If
                RaisePropertyChanged("NettValue_Formatted")
            End If
            ' Nothing restores this flag if a step throws, so later calls would then do nothing.
            PerformCalculation = True
        End If
    End Sub
    Public Async Function GetSiblingDiscountAsync(Debtor As Guid, PupilID As Guid, CalculationDate As Date) As Task


    End Function


    ''' <summary>
    ''' Calculation is turned off while fields flip sign, so no recalculation gated on
    ''' PerformCalculation runs against a half-negated line. SiblingDiscount and MultiDiscount are
    ''' not negated here.
    ''' </summary>
    Public Sub NegateValues()
        PerformCalculation = False
        Cost = Decimal.Negate(Cost)
        Bursary1Amt = Decimal.Negate(Bursary1Amt)
        Bursary2Amt = Decimal.Negate(Bursary2Amt)
        RemissionAmt = Decimal.Negate(RemissionAmt)
        SubsidyAmt = Decimal.Negate(SubsidyAmt)
        DiscountCodeAmt = Decimal.Negate(DiscountCodeAmt)
        Discount = Decimal.Negate(Discount)
        GoodsValue = Decimal.Negate(GoodsValue)
        VATValue = Decimal.Negate(VATValue)
        PerformCalculation = True
    End Sub
    ''' <summary>
    ''' Each Calculate step always reads the same stage name, and this per-order table decides which
    ''' deductions that name covers, so the base is always the amount left before that step. For
    ''' example, the remission step reads AfterMultiActivityDiscount, which is Cost less discount
    ''' code and subsidy in order 2 but Cost less discount code only in order 3. The names in orders
    ''' 2 and 3 do not describe their deductions, so change these tables together with CalculateFee.
    ''' </summary>
    Private Function CalculationRunningAmount(CalculationStage As XperiosEnums.CalculationStageEnum) As Decimal
        Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
            Case = 1
                'DC, Subsidy, Sibling, Multi, Remission,VAT
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.CostNettValue 'No discount
                        Return Cost
                    Case XperiosEnums.CalculationStageEnum.AfterDiscountCode 'Only Discount Code
                        Return Cost - DiscountCodeAmt
                    Case XperiosEnums.CalculationStageEnum.AfterSubsidy 'After DC & Subsidy
                        Return Cost - DiscountCodeAmt - SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.AfterSibling 'After DC, Subsidy & Sibling Discount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount
                    Case XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount 'After DC, Subsidy, Sibling &  Multi Discounts
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.AfterRemission 'After DC, Subsidy, Sibling, Multi & Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.AfterBursary1 'After DC, Subsidy, Sibling, Multi, Remission & Bursary1
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.AfterBursary2 'After DC, Subsidy, Sibling, Multi & Remission, Bursary1 & 2
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.AfterDiscount 'After DC, Subsidy, Sibling, Multi & Remission, Bursary1 & 2 & Discount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - SiblingDiscount - MultiDiscount - RemissionAmt - Bursary1Amt - Bursary2Amt - Discount
                End Select

            Case = 2
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.CostNettValue 'No discount
                        Return Cost
                    Case XperiosEnums.CalculationStageEnum.AfterDiscountCode 'Only Discount Code
                        Return Cost - DiscountCodeAmt
                    ' Worked example: Cost 100, DiscountCodeAmt 10 and SubsidyAmt 20 return 70.
                    ' This is the base for the remission step in order 2.
                    Case XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount 'After DC & Subsidy
                        Return Cost - DiscountCodeAmt - SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.AfterRemission 'After DC, Subsidy & Remission
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.AfterBursary1 'After DC, Subsidy, Remission & Bursary1
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.AfterSubsidy 'After DC, Subsidy, Remission, Bursary1 & Bursary2
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.AfterSibling 'After DC, Subsidy, Remission, Bursary1 & Bursary2 & Sibling
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount
                    Case XperiosEnums.CalculationStageEnum.AfterBursary2 'After DC, Subsidy, Remission, Bursary1 & Bursary2 & Sibling & Multi
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.AfterDiscount 'After DC, Subsidy, Remission, Bursary1 & Bursary2, Sibling &  Multi & Discount
                        Return Cost - DiscountCodeAmt - SubsidyAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - Discount
                End Select

            Case = 3
                Select Case CalculationStage
                    Case XperiosEnums.CalculationStageEnum.CostNettValue 'No discount
                        Return Cost
                    Case XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount 'Only Discount Code
                        Return Cost - DiscountCodeAmt
                    Case XperiosEnums.CalculationStageEnum.AfterRemission 'After DC & Remission
                        Return Cost - DiscountCodeAmt - RemissionAmt
                    Case XperiosEnums.CalculationStageEnum.AfterBursary1 'After DC, Remission & Bursary1
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt
                    Case XperiosEnums.CalculationStageEnum.AfterSubsidy 'After DC, Remission, Bursary1 & Bursary2
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt
                    Case XperiosEnums.CalculationStageEnum.AfterSibling 'After DC, Remission, Bursary1 & Bursary2 & Sibling
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount
                    ' In order 3 this is the amount left before subsidy, which is what
                    ' CalculateSubsidy caps against.
                    Case XperiosEnums.CalculationStageEnum.AfterDiscountCode 'After DC, Remission, Bursary1 & Bursary2 & Sibling & Multi
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount
                    Case XperiosEnums.CalculationStageEnum.AfterBursary2 'After DC, Remission, Bursary1 & Bursary2, Sibling &  Multi & Subsidy
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt
                    Case XperiosEnums.CalculationStageEnum.AfterDiscount 'After DC, Remission, Bursary1 & Bursary2, Sibling &  Multi & Subsidy & Discount
                        Return Cost - DiscountCodeAmt - RemissionAmt - Bursary1Amt - Bursary2Amt - SiblingDiscount - MultiDiscount - SubsidyAmt - Discount
                End Select

        End Select
    End Function
    Private Sub CalculateMultiActivityDiscount()
        Select Case MultiDiscountType
            ' Returning here leaves any earlier MultiDiscount in place rather than setting it to
            ' zero. A type other than N, P or V also leaves it unchanged.
            Case "N"
                Return
            Case "P"
                MultiDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling), MultiDiscountValue, 2)
            Case "V"
                MultiDiscount = MultiDiscountValue
                ' A value discount is capped at the amount left after the sibling step. A
                ' percentage discount is not capped.
                If MultiDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling) Then
                    MultiDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling)
                End If
        End Select
    End Sub
    Private Sub CalculateSubsidy()
        If Subsidy.HasValue Then
            ' On adjustment entries a value subsidy is not recalculated, so the SubsidyAmt already
            ' on the line is kept.
            If (UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Subsidy_SubsidyType = "V" Then
                Exit Sub
            End If
            'When code changes because of entitlement / ageband the discount stays the same
            If Subsidy_SubsidyType = "V" Then   'Value or Percentage discount
                SubsidyAmt = Subsidy_SubsidyValue
            Else
                SubsidyAmt = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterDiscountCode), Subsidy_SubsidyValue, 2)
            End If
            'Only One line ever needs to be checked for exceeding total (after negative/positive lines can be greater)
            If SubsidyAmt > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterDiscountCode) Then
                SubsidyAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterDiscountCode)
            End If
        End If
    End Sub
    Private Sub CalculateSiblingDiscount()
        'If no sibling discount is allowed & parent has a setting (that overrides config) then the below code sets the discount to 0
        'If parent does allow & has a sibling discount then the setting is calculated
        'if the parent does not have a sibling discount but is allowed then the config file is used to calculate discount

        If ApplySiblingDiscount Then
            ' Only credit adjustments take the sibling type and value from the parent line. All
            ' other uses take them from the current configuration.
            If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                Select Case ParentDLInvoiceLineViewModel.SiblingDiscountType
                    Case "N"
                        'Not used
                        SiblingDiscount = 0
                    Case "P"
                        'Calculate percentage from running amount
                        SiblingDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy), ParentDLInvoiceLineViewModel.SiblingDiscountValue, 2)
                    Case "V"
                        SiblingDiscount = ParentDLInvoiceLineViewModel.SiblingDiscountValue
                        If SiblingDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy) Then
                            SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy)
                        End If
                End Select
            Else
                ' A type other than N, P or V leaves SiblingDiscount unchanged.
                Select Case XperiosViewModel.CurrentConfiguration.SiblingDiscountType
                    Case "N"
                        'Not used
                        SiblingDiscount = 0
                    Case "P"
                        'Calculate percentage from running amount
                        SiblingDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy), XperiosViewModel.CurrentConfiguration.SiblingDiscount, 2)
                    Case "V"
                        SiblingDiscount = XperiosViewModel.CurrentConfiguration.SiblingDiscount
                        If SiblingDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy) Then
                            SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSubsidy)
                        End If
                End Select
            End If
        Else

            SiblingDiscount = 0
        End If
        ' This is raised on every run, including when the discount is set to zero.
        RaisePropertyChanged("SiblingDiscount_Visible")
    End Sub

    Private Sub CalculateRemission()
        ' The AfterMultiActivityDiscount stage is the amount left before remission in every order.
        If Remission_RemissionLK Is Nothing Then
            RemissionAmt = 0
        ElseIf Remission_RemissionLK.RemissionType = "V" Then
            'As we are using the saved Remission percentage from the parent dlremission pupil
            'any changes in remission have already been stored in the dlremissionpupil
            'A value remission cannot be > balance it is reduced if equals or greater than running total not 
            If (UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse UseAs = UseAsEnum.DLDebitAdjustmentEntry) Then
                'Don't use invoice line value on entry screen default from dldebtor line
            Else
                RemissionAmt = Remission_RemissionLK.RemissionValue
                ' Only a value remission is capped. A percentage remission is taken from the
                ' running amount without a cap.
                If RemissionAmt > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount) Then
                    RemissionAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount)
                End If
            End If
        Else
            'Percentage based remission
            RemissionAmt = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterMultiActivityDiscount), Remission_RemissionLK.RemissionValue, 2)
        End If

    End Sub

    Private Sub CalculateDiscountCode()
        ' With no discount code the amount is cleared, so a removed code does not keep its old
        ' deduction.
        If Not DiscountCodeID.HasValue Then
            DiscountCodeAmt = 0
            Exit Sub
        End If
        ' This assumes the lookup is loaded whenever DiscountCodeID has a value.
        If DiscountCodeID_DiscountCodeLK.DiscountCodeType = "V" Then   'Value or Percentage discount
                DiscountCodeAmt = DiscountCodeID_DiscountCodeLK.DiscountCodeValue
                'Only One line ever needs to be checked for exceeding total (after negative/positive lines can be greater)
                If DiscountCodeAmt > Cost Then
                    DiscountCodeAmt = Cost
                End If
            Else
                'When code changes because of entitlement / ageband the discount stays the same
                DiscountCodeAmt = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.CostNettValue), DiscountCodeID_DiscountCodeLK.DiscountCodeValue, 2)
            End If

    End Sub

    Private Sub CalculateVAT()

        ' GoodsValue is set even when VAT is off. It is the nett value after all deductions,
        ' including bursaries and Discount.
        GoodsValue = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterDiscount)
        If XperiosViewModel.CurrentConfiguration.UseVAT Then
            VATValue = DecimalExtensions.Percent(GoodsValue, VATRate, 2)
        Else
            VATValue = 0
        End If

    End Sub

#Region "Database Retrieval"

#End Region

End Class

#Region "Enumerations"

#End Region
