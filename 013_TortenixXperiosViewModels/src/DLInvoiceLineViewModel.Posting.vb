''' <summary>
''' The line as a returned receipt posts against it (ContactLedgerViewModelCollection.PostDelegateReturnedReceiptAsync).
''' </summary>
Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' What the line actually charges: its value.
    ''' </summary>
    Public ReadOnly Property ActualCharge As Decimal
        Get
            Return TransValue
        End Get
    End Property

End Class
