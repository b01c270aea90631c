' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class IssueTeamMemberViewModel

    Public Property UserID_UserLK As LKUserViewModel
        Get
            If UserLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals UserID; otherwise the list is searched again.
            If m_UserID_UserLK Is Nothing OrElse m_UserID_UserLK.ID <> UserID Then
                For Each lookupItem As LKUserViewModel In UserLK
                    If lookupItem.ID = UserID Then
                        m_UserID_UserLK = lookupItem
                        Exit For
                    End If
                Next
            End If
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


    Public ReadOnly Property UserID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return UserID_UserLK?.DisplayName
        End Get
    End Property

End Class
