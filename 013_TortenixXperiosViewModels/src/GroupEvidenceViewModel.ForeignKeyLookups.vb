' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class GroupEvidenceViewModel

    Public Property GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
        Get
            Return m_GroupMemberID_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupMemberID as it is.
            m_GroupMemberID_GroupMemberLK = value
            If m_GroupMemberID_GroupMemberLK IsNot Nothing AndAlso GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID Then
                GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
