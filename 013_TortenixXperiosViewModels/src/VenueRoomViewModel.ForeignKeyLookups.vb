' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VenueRoomViewModel

    Public Property VenueID_ContactLK As LKContactViewModel
        Get
            Return m_VenueID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves VenueID as it is.
            m_VenueID_ContactLK = value
            If m_VenueID_ContactLK IsNot Nothing AndAlso VenueID <> m_VenueID_ContactLK.ID Then
                VenueID = m_VenueID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
