' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class BookingConsentViewModel

    Public Property RequestConnectionID_RequestConnectionLK As LKRequestConnectionViewModel
        Get
            If Not RequestConnectionID.HasValue Then Return Nothing
            If RequestConnectionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals RequestConnectionID; otherwise the list is searched again.
            If m_RequestConnectionID_RequestConnectionLK Is Nothing OrElse m_RequestConnectionID_RequestConnectionLK.ID <> RequestConnectionID Then
                m_RequestConnectionID_RequestConnectionLK = Nothing
                For Each lookupItem As LKRequestConnectionViewModel In RequestConnectionLK
                    If lookupItem.ID = RequestConnectionID Then
                        m_RequestConnectionID_RequestConnectionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_RequestConnectionID_RequestConnectionLK
        End Get
        Set(value As LKRequestConnectionViewModel)
            ' Setting Nothing clears the cached entry and leaves RequestConnectionID as it is.
            m_RequestConnectionID_RequestConnectionLK = value
            If m_RequestConnectionID_RequestConnectionLK IsNot Nothing AndAlso RequestConnectionID <> m_RequestConnectionID_RequestConnectionLK.ID Then
                RequestConnectionID = m_RequestConnectionID_RequestConnectionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
