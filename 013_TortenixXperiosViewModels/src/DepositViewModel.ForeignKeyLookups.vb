' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DepositViewModel

    Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            Return m_CardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' Setting Nothing clears the cached entry and leaves CardTransaction as it is.
            m_CardTransaction_CardTransactionLK = value
            If m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso (CardTransaction Is Nothing OrElse CardTransaction <> m_CardTransaction_CardTransactionLK.ID) Then
                CardTransaction = m_CardTransaction_CardTransactionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Setting Nothing clears the cached entry and leaves Debtor as it is.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then
                Debtor = m_Debtor_DebtorLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property RefundCardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            Return m_RefundCardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' Setting Nothing clears the cached entry and leaves RefundCardTransaction as it is.
            m_RefundCardTransaction_CardTransactionLK = value
            If m_RefundCardTransaction_CardTransactionLK IsNot Nothing AndAlso (RefundCardTransaction Is Nothing OrElse RefundCardTransaction <> m_RefundCardTransaction_CardTransactionLK.ID) Then
                RefundCardTransaction = m_RefundCardTransaction_CardTransactionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
