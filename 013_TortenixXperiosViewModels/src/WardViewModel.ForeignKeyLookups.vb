' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class WardViewModel

    Public Property LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
        Get
            If Not LocalAuthority.HasValue Then Return Nothing
            If LocalAuthorityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LocalAuthority; otherwise the list is searched again.
            If m_LocalAuthority_LocalAuthorityLK Is Nothing OrElse m_LocalAuthority_LocalAuthorityLK.ID <> LocalAuthority Then
                For Each lookupItem As LKLocalAuthorityViewModel In LocalAuthorityLK
                    If lookupItem.ID = LocalAuthority Then
                        m_LocalAuthority_LocalAuthorityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LocalAuthority_LocalAuthorityLK
        End Get
        Set(value As LKLocalAuthorityViewModel)
            ' Setting Nothing clears the cached entry and leaves LocalAuthority as it is.
            m_LocalAuthority_LocalAuthorityLK = value
            If m_LocalAuthority_LocalAuthorityLK IsNot Nothing AndAlso (LocalAuthority Is Nothing OrElse LocalAuthority <> m_LocalAuthority_LocalAuthorityLK.ID) Then
                LocalAuthority = m_LocalAuthority_LocalAuthorityLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
