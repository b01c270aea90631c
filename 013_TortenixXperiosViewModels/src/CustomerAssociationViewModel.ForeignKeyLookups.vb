' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class CustomerAssociationViewModel

    Public Property CustomerID_CustomerLK As LKCustomerViewModel
        Get
            Return m_CustomerID_CustomerLK
        End Get
        Set(value As LKCustomerViewModel)
            ' Setting Nothing clears the cached entry and leaves CustomerID as it is.
            m_CustomerID_CustomerLK = value
            If m_CustomerID_CustomerLK IsNot Nothing AndAlso CustomerID <> m_CustomerID_CustomerLK.ID Then
                CustomerID = m_CustomerID_CustomerLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
