' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionObservationCategoryResponseViewModel

    Public Property VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel
        Get
            If VisionObservationCategoryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservationCategory; otherwise the list is searched again.
            If m_VisionObservationCategory_VisionObservationCategoryLK Is Nothing OrElse m_VisionObservationCategory_VisionObservationCategoryLK.ID <> VisionObservationCategory Then
                For Each lookupItem As LKVisionObservationCategoryViewModel In VisionObservationCategoryLK
                    If lookupItem.ID = VisionObservationCategory Then
                        m_VisionObservationCategory_VisionObservationCategoryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservationCategory_VisionObservationCategoryLK
        End Get
        Set(value As LKVisionObservationCategoryViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservationCategory as it is.
            m_VisionObservationCategory_VisionObservationCategoryLK = value
            If m_VisionObservationCategory_VisionObservationCategoryLK IsNot Nothing AndAlso VisionObservationCategory <> m_VisionObservationCategory_VisionObservationCategoryLK.ID Then
                VisionObservationCategory = m_VisionObservationCategory_VisionObservationCategoryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VisionObservationSectionResponse_VisionObservationSectionResponseLK As LKVisionObservationSectionResponseViewModel
        Get
            If Not VisionObservationSectionResponse.HasValue Then Return Nothing
            If VisionObservationSectionResponseLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservationSectionResponse; otherwise the list is searched again.
            If m_VisionObservationSectionResponse_VisionObservationSectionResponseLK Is Nothing OrElse m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID <> VisionObservationSectionResponse Then
                For Each lookupItem As LKVisionObservationSectionResponseViewModel In VisionObservationSectionResponseLK
                    If lookupItem.ID = VisionObservationSectionResponse Then
                        m_VisionObservationSectionResponse_VisionObservationSectionResponseLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservationSectionResponse_VisionObservationSectionResponseLK
        End Get
        Set(value As LKVisionObservationSectionResponseViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservationSectionResponse as it is.
            m_VisionObservationSectionResponse_VisionObservationSectionResponseLK = value
            If m_VisionObservationSectionResponse_VisionObservationSectionResponseLK IsNot Nothing AndAlso (VisionObservationSectionResponse Is Nothing OrElse VisionObservationSectionResponse <> m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID) Then
                VisionObservationSectionResponse = m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
