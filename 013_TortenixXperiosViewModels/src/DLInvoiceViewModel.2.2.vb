' Adds read-only views of an invoice's linked ledger entries to the partial invoice view model by
' filtering the shared ledger and payment-schedule collections. RelatedTransactions and
' PaymentsIncludingAllRefunds both skip entries whose ItemModelBase is deleted. Each getter
' re-queries the collections on every access.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel









  ReadOnly Property RelatedTransactions As IEnumerable(Of IContactLedgerViewModel)
    Get
      ' Matches the invoice itself through TransID, or entries linked to it through
      ' InvoiceTransID, then sorts the matches by date and then by type.
      Return Me.ContactLedgerViewModelCollection.VmList.Where(
        Function(x)
          If x.TransID = TransID OrElse
                  x.InvoiceTransID = TransID Then
            If x.ItemModelBase Is Nothing OrElse Not x.ItemModelBase.IsDeleted Then
              If x.TransType = ActiveDebtorTransTypeEnum.INV Then Return True
              ' Credit notes with status "R" are included only when ShowRejected is True, and
              ' refunds on the next line follow the same rule.
              If x.TransType = ActiveDebtorTransTypeEnum.CN AndAlso ((x.Status <> "R") Or ShowRejected = True) Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.RF AndAlso ((x.Status <> "R") Or ShowRejected = True) Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.JE Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.RE Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.DN Then Return True
              Return False
            End If
          End If
          Return False
        End Function).OrderBy(Function(x) x.TransDate).ThenBy(Function(x) x.TransType)


    End Get

  End Property
  ReadOnly Property RelatedPaymentSchedule As PaymentScheduleViewModel
    Get
      ' Without a PaymentSchedule value there is nothing to match; otherwise the first matching
      ' schedule is returned, or Nothing if none matches.
      If Not PaymentSchedule.HasValue Then Return Nothing
      Return Me.PaymentScheduleViewModelCollection.VmList.Where(Function(x) x.PaymentSchedule = PaymentSchedule).FirstOrDefault
    End Get
  End Property




























  ReadOnly Property PaymentsIncludingAllRefunds As Decimal
    Get
      ' Until associated transactions are loaded, the stored PaidValue is returned instead of
      ' summing the ledger.
      If Me.AssociatedTransactionsLoaded = False Then Return Me.PaidValue
      Dim ReturnVal As Decimal = 0
      For Each obj In Me.ContactLedgerViewModelCollection.VmList.Where(Function(x) x.ItemModelBase Is Nothing OrElse x.ItemModelBase.IsDeleted = False)
        If obj.InvoiceTransID = Me.TransID Then
          Select Case obj.TransType
            Case XperiosEnums.TransTypeEnum.DebtorLedgerReceipt
              ReturnVal += obj.TransValue
            Case XperiosEnums.TransTypeEnum.DebtorLedgerRefund
              ReturnVal += -obj.TransValue
            Case XperiosEnums.TransTypeEnum.DebtorLedgerCredit
              ' Only credits with status "A" count. For example, a receipt of 100, a refund of 20
              ' and an approved credit of 30 give 50.
              If obj.Status = "A" Then ReturnVal -= obj.TransValue
            Case XperiosEnums.TransTypeEnum.DebtorLedgerJournal
              ReturnVal -= obj.TransValue
            Case XperiosEnums.TransTypeEnum.DebtorLedgerDebit
              ReturnVal += -obj.TransValue
          End Select
        End If
      Next
      Return ReturnVal
    End Get
  End Property

End Class
