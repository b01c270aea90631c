' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class LibraryItemLogViewModel

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso ContactID <> m_ContactID_ContactLK.ID Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property LibraryItem_LibraryItemLK As LKLibraryItemViewModel
        Get
            If LibraryItemLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LibraryItem; otherwise the list is searched again.
            If m_LibraryItem_LibraryItemLK Is Nothing OrElse m_LibraryItem_LibraryItemLK.ID <> LibraryItem Then
                For Each lookupItem As LKLibraryItemViewModel In LibraryItemLK
                    If lookupItem.ID = LibraryItem Then
                        m_LibraryItem_LibraryItemLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LibraryItem_LibraryItemLK
        End Get
        Set(value As LKLibraryItemViewModel)
            ' Setting Nothing clears the cached entry and leaves LibraryItem as it is.
            m_LibraryItem_LibraryItemLK = value
            If m_LibraryItem_LibraryItemLK IsNot Nothing AndAlso LibraryItem <> m_LibraryItem_LibraryItemLK.ID Then
                LibraryItem = m_LibraryItem_LibraryItemLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
