' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ContactViewModel

    Public Property BusinessType_BusinessTypeLK As LKBusinessTypeViewModel
        Get
            If Not BusinessType.HasValue Then Return Nothing
            If BusinessTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals BusinessType; otherwise the list is searched again.
            If m_BusinessType_BusinessTypeLK Is Nothing OrElse m_BusinessType_BusinessTypeLK.ID <> BusinessType Then
                For Each lookupItem As LKBusinessTypeViewModel In BusinessTypeLK
                    If lookupItem.ID = BusinessType Then
                        m_BusinessType_BusinessTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_BusinessType_BusinessTypeLK
        End Get
        Set(value As LKBusinessTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves BusinessType as it is.
            m_BusinessType_BusinessTypeLK = value
            If m_BusinessType_BusinessTypeLK IsNot Nothing AndAlso (BusinessType Is Nothing OrElse BusinessType <> m_BusinessType_BusinessTypeLK.ID) Then
                BusinessType = m_BusinessType_BusinessTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
