Imports System.Diagnostics.Contracts
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Thread

Partial Public Class DLInvoiceLineViewModel

    Public Async Function PrepareForEditAsync(ByVal PostTitle As String) As Task

        Await Task.Run(
            Sub()
                ' Calculation is held off while the fields are loaded and is only switched back on
                ' at the end, so CalculateFee does nothing during the load.
                PerformCalculation = False

                ContactName = Me.ContactLedgerModel.ContactName
                ContactNo = Me.ContactLedgerModel.ContactNo
                LedgerContactLK = XperiosViewModel.GetLKActivityRateChargeWithActivityRate(Me.ContactLedgerModel.ActivityRateID)
                ' The row must match both the ledger code and the centre code. With no match,
                ' LedgerContact is Nothing.
                LedgerContact = LedgerContactLK.Where(Function(x) x.CostCode = Me.ContactLedgerModel.LedgerCode And
                                                                  x.ActivityCode = Me.ContactLedgerModel.CentreCode).FirstOrDefault
                If Me.ParentCollection IsNot Nothing Then

                    If Me.ParentCollection.ParentViewModel IsNot Nothing Then

                        ' Opening a line on a recurrent invoice marks the parent invoice dirty.
                        ' The cast assumes the parent view model is a DLInvoiceViewModel and
                        ' throws otherwise.
                        If CType(Me.ParentCollection.ParentViewModel, DLInvoiceViewModel).RecurrentInvoices = True Then
                            CType(Me.ParentCollection.ParentViewModel, DLInvoiceViewModel).IsDirty = True
                        End If
                    End If

                End If



                LedgerTransactionLK = XperiosViewModel.GetLKType_TransactionProvider





                PerformCalculation = True
            End Sub)

        ' The base preparation runs only after the background load has finished.
        Await MyBase.PrepareForEditAsync(PostTitle)
    End Function

    Public Async Function GetSiblingDiscountAsync(ByVal Debtor As Guid, ByVal PupilID As Guid, ByVal CalculationDate As Date) As Task
        ' Runs on a thread-pool thread. LKDebtorDiscountsModelList is only replaced once the
        ' returned task completes.
        Await Task.Run(Sub() LKDebtorDiscountsModelList = GetDebtorDiscounts(Debtor:=Debtor, PupilID:=PupilID, CalculationDate:=CalculationDate))
    End Function

End Class
