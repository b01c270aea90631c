' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class BookingViewModel

    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If Not InterestSource.HasValue Then Return Nothing
            If InterestSourceLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals InterestSource; otherwise the list is searched again.
            If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                For Each lookupItem As LKInterestSourceViewModel In InterestSourceLK
                    If lookupItem.ID = InterestSource Then
                        m_InterestSource_InterestSourceLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_InterestSource_InterestSourceLK
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Setting Nothing clears the cached entry and leaves InterestSource as it is.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (InterestSource Is Nothing OrElse InterestSource <> m_InterestSource_InterestSourceLK.ID) Then
                InterestSource = m_InterestSource_InterestSourceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
