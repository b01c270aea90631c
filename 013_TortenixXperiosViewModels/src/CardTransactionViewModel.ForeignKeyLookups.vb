' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class CardTransactionViewModel

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Setting Nothing clears the cached entry and leaves InvoiceTransID as it is.
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ParentCardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            Return m_ParentCardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' Setting Nothing clears the cached entry and leaves ParentCardTransaction as it is.
            m_ParentCardTransaction_CardTransactionLK = value
            If m_ParentCardTransaction_CardTransactionLK IsNot Nothing AndAlso ParentCardTransaction <> m_ParentCardTransaction_CardTransactionLK.ID Then
                ParentCardTransaction = m_ParentCardTransaction_CardTransactionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property PaymentScheduleLine_PaymentScheduleLineLK As LKPaymentScheduleLineViewModel
        Get
            Return m_PaymentScheduleLine_PaymentScheduleLineLK
        End Get
        Set(value As LKPaymentScheduleLineViewModel)
            ' Setting Nothing clears the cached entry and leaves PaymentScheduleLine as it is.
            m_PaymentScheduleLine_PaymentScheduleLineLK = value
            If m_PaymentScheduleLine_PaymentScheduleLineLK IsNot Nothing AndAlso PaymentScheduleLine <> m_PaymentScheduleLine_PaymentScheduleLineLK.ID Then
                PaymentScheduleLine = m_PaymentScheduleLine_PaymentScheduleLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
