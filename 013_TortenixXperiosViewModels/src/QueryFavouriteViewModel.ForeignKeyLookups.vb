' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class QueryFavouriteViewModel

    Public Property QueryID_QueryLK As LKQueryViewModel
        Get
            Return m_QueryID_QueryLK
        End Get
        Set(value As LKQueryViewModel)
            ' Setting Nothing clears the cached entry and leaves QueryID as it is.
            m_QueryID_QueryLK = value
            If m_QueryID_QueryLK IsNot Nothing AndAlso QueryID <> m_QueryID_QueryLK.ID Then
                QueryID = m_QueryID_QueryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property UserID_UserLK As LKUserViewModel
        Get
            Return m_UserID_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' Setting Nothing clears the cached entry and leaves UserID as it is.
            m_UserID_UserLK = value
            If m_UserID_UserLK IsNot Nothing AndAlso UserID <> m_UserID_UserLK.ID Then
                UserID = m_UserID_UserLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
