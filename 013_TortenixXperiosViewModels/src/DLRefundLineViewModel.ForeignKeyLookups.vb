' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLRefundLineViewModel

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

End Class
