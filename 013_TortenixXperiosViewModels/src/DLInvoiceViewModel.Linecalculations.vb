' Computes the per-stage deductions and taxes of an invoice line: multi-activity discount,
' subsidy, sibling discount, remission, discount code and VAT. Each step reads the line's running
' amount at its own stage through CalculationRunningAmount. A "P" type computes a percentage of
' that amount with the Percent extension, passing 2 as the last argument. A "V" type takes a fixed
' value, usually capped at the running amount. PopulateLists loads the activity-rate charge lookup
' for the line once.
Imports Tortenix.Xperios.ClassExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ClientSystemMessageContext
Imports Tortenix.Xperios.Core.ServerSystemMessageContext
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DLInvoiceLineStorageModel

Partial Public Class DLInvoiceLineViewModel

#Region "Properties"

    Private ReadOnly Sibling_As_Line As Boolean

#End Region '/Properties

#Region "Calculations"

    ''' <summary>
    ''' For "N" and for any unrecognised type, MultiDiscount is left as it was rather than reset.
    ''' </summary>
    Private Sub CalculateMultiActivityDiscount()
        Select Case MultiDiscountType
            Case "N"
                Return
            Case "P"
                MultiDiscount = DecimalExtensions.Percent(CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling), MultiDiscountValue, 2)
            Case "V"
                MultiDiscount = MultiDiscountValue
                ' Fixed discounts are capped at the running amount: for a value of 50 against a
                ' running amount of 30, MultiDiscount becomes 30.
                If MultiDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling) Then
                    MultiDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.AfterSibling)
                End If
        End Select
    End Sub

    Private Sub CalculateSubsidy()

        ' With no subsidy, SubsidyAmt is cleared to 0.
        If Not Subsidy Is Nothing Then
            ' In credit and debit adjustment entries, a "V" subsidy returns early and leaves
            ' SubsidyAmt unchanged.
            Select Case UseAs
                Case UseAsEnum.DLCreditAdjustmentEntry, UseAsEnum.DLDebitAdjustmentEntry
                    If Subsidy_SubsidyType = "V" Then
                        'Do Nothing because in an adjustment entry the subsidy value is already in the cost
                        Return

                    End If

                Case Else

            End Select

            Select Case Subsidy_SubsidyType
                Case "V"
                    SubsidyAmt = Subsidy_SubsidyValue

                ' Every type other than "V" is treated as a percentage of the Subsidy-stage
                ' running amount.
                Case Else
                    SubsidyAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy).Percent(Subsidy_SubsidyValue, 2)


            End Select

            ' The cap applies to both fixed and percentage results, so the subsidy never exceeds
            ' the Subsidy-stage running amount.
            If SubsidyAmt > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy) Then
                SubsidyAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Subsidy)

            End If

        Else
            SubsidyAmt = 0

        End If

    End Sub

    Private Sub CalculateSiblingDiscount()

        If ApplySiblingDiscount Then
            Select Case UseAs
                ' Credit adjustment entries take the discount type and value from the parent line.
                ' Every other use reads them from CurrentConfiguration.
                Case UseAsEnum.DLCreditAdjustmentEntry
                    ' A type other than "N", "P" or "V" leaves SiblingDiscount unchanged.
                    Select Case ParentDLInvoiceLineViewModel.SiblingDiscountType
                        Case "N"
                            SiblingDiscount = 0

                        Case "P"
                            SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount).Percent(ParentDLInvoiceLineViewModel.SiblingDiscountValue, 2)

                        Case "V"
                            SiblingDiscount = ParentDLInvoiceLineViewModel.SiblingDiscountValue

                            If SiblingDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount) Then
                                SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount)

                            End If

                    End Select

                Case Else
                    Select Case CurrentConfiguration.SiblingDiscountType
                        Case "N"
                            SiblingDiscount = 0

                        Case "P"
                            SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount).Percent(CurrentConfiguration.SiblingDiscount, 2)

                        Case "V"
                            SiblingDiscount = CurrentConfiguration.SiblingDiscount
                            If SiblingDiscount > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount) Then
                                SiblingDiscount = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.SiblingDiscount)

                            End If

                    End Select

            End Select

        Else
            SiblingDiscount = 0

        End If

        ' Raised on every path, including when the discount is switched off, so the visibility
        ' binding is refreshed each time.
        RaisePropertyChanged(NameOf(SiblingDiscount_Visible))

    End Sub

    Private Sub CalculateRemission()

        If Remission_RemissionLK Is Nothing Then
            RemissionAmt = 0
            Exit Sub

        End If

        Select Case Remission_RemissionLK.RemissionType
            Case "V"
                ' In adjustment entries a fixed remission is not applied, and RemissionAmt keeps
                ' its previous value.
                If UseAs <> UseAsEnum.DLCreditAdjustmentEntry AndAlso UseAs <> UseAsEnum.DLDebitAdjustmentEntry Then
                    RemissionAmt = Remission_RemissionLK.RemissionValue
                    If RemissionAmt > CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Remission) Then
                        RemissionAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Remission)

                    End If

                End If

            ' Every type other than "V" is a percentage and is not capped.
            Case Else
                RemissionAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.Remission).Percent(Remission_RemissionLK.RemissionValue, 2)

        End Select

    End Sub

    Private Sub CalculateDiscountCode()

        If DiscountCodeID Is Nothing Then
            DiscountCodeAmt = 0
            Exit Sub

        End If

        Select Case DiscountCodeID_DiscountCodeLK.DiscountCodeType
            Case "V"
                DiscountCodeAmt = DiscountCodeID_DiscountCodeLK.DiscountCodeValue

                ' The fixed code value is capped at Cost, not at the running amount: a value of 40
                ' on a Cost of 25 gives 25.
                If DiscountCodeAmt > Cost Then
                    DiscountCodeAmt = Cost

                End If

            Case Else
                DiscountCodeAmt = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.DiscountCode).Percent(DiscountCodeID_DiscountCodeLK.DiscountCodeValue, 2)

        End Select

    End Sub

    Private Sub CalculateVAT()

        ' GoodsValue is updated even when VAT is disabled, so it always reflects the VAT-stage
        ' amount.
        GoodsValue = CalculationRunningAmount(XperiosEnums.CalculationStageEnum.VAT)
        If CurrentConfiguration.UseVAT Then
            VATValue = GoodsValue.Percent(VATRate, 2)

        Else
            VATValue = 0

        End If

    End Sub

#End Region '/Calculations

    ''' <summary>
    ''' Being an Async Sub, the method returns to its caller before the lookup finishes, and any
    ''' caller cannot await it.
    ''' </summary>
    Private Async Sub PopulateLists()
        If LKActivityRateChargeModelList Is Nothing Then
            ' The list is created before the await, so a second call made while loading is still
            ' running skips the reload. After a failure the list stays empty and is not fetched
            ' again.
            LKActivityRateChargeModelList = New List(Of LKActivityRateChargeModel)

            Using ARChargeProxy As New ActivityRateChargeProxy
                Dim ARChargeReply As ServerLKModelListReplyContext(Of LKActivityRateChargeModel) = Await ARChargeProxy.ActivityRateChargeLookupByActivityRateAsync(ActivityRate)
                If Not ARChargeReply.Success Then
                    ' Errors are shown to the user rather than thrown. The proxy is still disposed
                    ' when the Using block ends.
                    DisplayErrorMessage("Get Charges", ARChargeReply.ErrorContext, True, Nothing)

                Else
                    For Each ARCLine In ARChargeReply.ModelList
                        LKActivityRateChargeModelList.Add(ARCLine)

                    Next

                End If

            End Using

        End If

    End Sub

End Class
