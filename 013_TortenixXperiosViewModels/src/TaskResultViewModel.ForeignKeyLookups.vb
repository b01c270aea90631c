' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TaskResultViewModel

    Public Property RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel
        Get
            If Not RegisterKey.HasValue Then Return Nothing
            If RegisterKeyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals RegisterKey; otherwise the list is searched again.
            If m_RegisterKey_RegisterKeyLK Is Nothing OrElse m_RegisterKey_RegisterKeyLK.ID <> RegisterKey Then
                For Each lookupItem As LKRegisterKeyViewModel In RegisterKeyLK
                    If lookupItem.ID = RegisterKey Then
                        m_RegisterKey_RegisterKeyLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_RegisterKey_RegisterKeyLK
        End Get
        Set(value As LKRegisterKeyViewModel)
            ' Setting Nothing clears the cached entry and leaves RegisterKey as it is.
            m_RegisterKey_RegisterKeyLK = value
            If m_RegisterKey_RegisterKeyLK IsNot Nothing AndAlso (RegisterKey Is Nothing OrElse RegisterKey <> m_RegisterKey_RegisterKeyLK.ID) Then
                RegisterKey = m_RegisterKey_RegisterKeyLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
