' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ResourceRepairViewModel

    Public Property RepairerID_RepairerLK As LKRepairerViewModel
        Get
            If Not RepairerID.HasValue Then Return Nothing
            If RepairerLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals RepairerID; otherwise the list is searched again.
            If m_RepairerID_RepairerLK Is Nothing OrElse m_RepairerID_RepairerLK.ID <> RepairerID Then
                For Each lookupItem As LKRepairerViewModel In RepairerLK
                    If lookupItem.ID = RepairerID Then
                        m_RepairerID_RepairerLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_RepairerID_RepairerLK
        End Get
        Set(value As LKRepairerViewModel)
            ' Setting Nothing clears the cached entry and leaves RepairerID as it is.
            m_RepairerID_RepairerLK = value
            If m_RepairerID_RepairerLK IsNot Nothing AndAlso (RepairerID Is Nothing OrElse RepairerID <> m_RepairerID_RepairerLK.ID) Then
                RepairerID = m_RepairerID_RepairerLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ResourceID_ResourceLK As LKResourceViewModel
        Get
            Return m_ResourceID_ResourceLK
        End Get
        Set(value As LKResourceViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceID as it is.
            m_ResourceID_ResourceLK = value
            If m_ResourceID_ResourceLK IsNot Nothing AndAlso ResourceID <> m_ResourceID_ResourceLK.ID Then
                ResourceID = m_ResourceID_ResourceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
