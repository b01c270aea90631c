' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class GroupEquipmentViewModel

    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            If GroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals GroupID; otherwise the list is searched again.
            If m_GroupID_GroupLK Is Nothing OrElse m_GroupID_GroupLK.ID <> GroupID Then
                For Each lookupItem As LKGroupViewModel In GroupLK
                    If lookupItem.ID = GroupID Then
                        m_GroupID_GroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_GroupID_GroupLK
        End Get
        Set(value As LKGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupID as it is.
            m_GroupID_GroupLK = value
            If m_GroupID_GroupLK IsNot Nothing AndAlso GroupID <> m_GroupID_GroupLK.ID Then
                GroupID = m_GroupID_GroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
