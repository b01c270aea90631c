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

#Region "Database Retrieval"

#End Region

End Class

#Region "Enumerations"

#End Region
