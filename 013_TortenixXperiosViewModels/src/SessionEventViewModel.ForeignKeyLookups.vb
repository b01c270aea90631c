' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SessionEventViewModel

    Public Property SessionID_SessionLK As LKSessionViewModel
        Get
            If SessionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SessionID; otherwise the list is searched again.
            If m_SessionID_SessionLK Is Nothing OrElse m_SessionID_SessionLK.ID <> SessionID Then
                For Each lookupItem As LKSessionViewModel In SessionLK
                    If lookupItem.ID = SessionID Then
                        m_SessionID_SessionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SessionID_SessionLK
        End Get
        Set(value As LKSessionViewModel)
            ' Setting Nothing clears the cached entry and leaves SessionID as it is.
            m_SessionID_SessionLK = value
            If m_SessionID_SessionLK IsNot Nothing AndAlso SessionID <> m_SessionID_SessionLK.ID Then
                SessionID = m_SessionID_SessionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
