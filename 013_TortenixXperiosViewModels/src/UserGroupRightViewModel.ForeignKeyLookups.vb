' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class UserGroupRightViewModel

    Public Property UserGroup_UserGroupLK As LKUserGroupViewModel
        Get
            If UserGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals UserGroup; otherwise the list is searched again.
            If m_UserGroup_UserGroupLK Is Nothing OrElse m_UserGroup_UserGroupLK.ID <> UserGroup Then
                For Each lookupItem As LKUserGroupViewModel In UserGroupLK
                    If lookupItem.ID = UserGroup Then
                        m_UserGroup_UserGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_UserGroup_UserGroupLK
        End Get
        Set(value As LKUserGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves UserGroup as it is.
            m_UserGroup_UserGroupLK = value
            If m_UserGroup_UserGroupLK IsNot Nothing AndAlso UserGroup <> m_UserGroup_UserGroupLK.ID Then
                UserGroup = m_UserGroup_UserGroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
