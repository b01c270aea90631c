' Recalculates an invoice or adjustment line's fee by running discount, subsidy, sibling,
' multi-activity, remission and VAT steps in a configured order, then raises change notifications
' so bound values refresh. The PerformCalculation flag is cleared during a run, so CalculateFee
' does work only when it finds the flag True.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    Public Sub CalculateFee()
        ' A call made while a run is in progress finds the flag False and returns at once, so
        ' recalculation cannot nest.
        If Me.PerformCalculation = True Then
            Me.PerformCalculation = False

            ' Lines used as any other kind skip every step but still get the flag restored below.
            If Me.UseAs = UseAsEnum.DLDebitAdjustmentEntry OrElse
               Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse
               Me.UseAs = UseAsEnum.TuitionApplicantInvoiceLine OrElse
               Me.UseAs = UseAsEnum.GroupMembershipInvoiceLine OrElse
               Me.UseAs = UseAsEnum.DLInvoiceLine Then
                ' Every order applies discount codes first and VAT last, differing only in where
                ' subsidy and remission fall; any value other than 1, 2 or 3 applies nothing.
                Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
                    Case 1
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateRemission()
                        CalculateVAT()
                    Case 2
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateVAT()
                    Case 3
                        CalculateDiscountCode()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateSubsidy()
                        CalculateVAT()
                End Select

                ' Only plain invoice lines notify the parent view model of its formatted totals.
                If Me.UseAs = UseAsEnum.DLInvoiceLine Then
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineGoodsTotal_Formatted")
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineVATTotal_Formatted")
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineTransValueTotal_Formatted")

                End If

                Me.RaisePropertyChanged("NettValue_Formatted")

            End If

            ' Re-enables calculation for the next call.
            Me.PerformCalculation = True
        End If

    End Sub

#Region "Database Retrieval"

#End Region

End Class

#Region "Enumerations"

#End Region
