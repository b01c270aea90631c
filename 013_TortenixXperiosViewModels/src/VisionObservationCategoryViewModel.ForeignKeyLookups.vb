' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionObservationCategoryViewModel

    Public Property VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel
        Get
            If VisionObservationSectionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservationSection; otherwise the list is searched again.
            If m_VisionObservationSection_VisionObservationSectionLK Is Nothing OrElse m_VisionObservationSection_VisionObservationSectionLK.ID <> VisionObservationSection Then
                For Each lookupItem As LKVisionObservationSectionViewModel In VisionObservationSectionLK
                    If lookupItem.ID = VisionObservationSection Then
                        m_VisionObservationSection_VisionObservationSectionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservationSection_VisionObservationSectionLK
        End Get
        Set(value As LKVisionObservationSectionViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservationSection as it is.
            m_VisionObservationSection_VisionObservationSectionLK = value
            If m_VisionObservationSection_VisionObservationSectionLK IsNot Nothing AndAlso VisionObservationSection <> m_VisionObservationSection_VisionObservationSectionLK.ID Then
                VisionObservationSection = m_VisionObservationSection_VisionObservationSectionLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
