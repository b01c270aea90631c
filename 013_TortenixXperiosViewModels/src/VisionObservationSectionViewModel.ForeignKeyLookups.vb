' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionObservationSectionViewModel

    Public Property VisionObservation_VisionObservationLK As LKVisionObservationViewModel
        Get
            If VisionObservationLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservation; otherwise the list is searched again.
            If m_VisionObservation_VisionObservationLK Is Nothing OrElse m_VisionObservation_VisionObservationLK.ID <> VisionObservation Then
                For Each lookupItem As LKVisionObservationViewModel In VisionObservationLK
                    If lookupItem.ID = VisionObservation Then
                        m_VisionObservation_VisionObservationLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservation_VisionObservationLK
        End Get
        Set(value As LKVisionObservationViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservation as it is.
            m_VisionObservation_VisionObservationLK = value
            If m_VisionObservation_VisionObservationLK IsNot Nothing AndAlso VisionObservation <> m_VisionObservation_VisionObservationLK.ID Then
                VisionObservation = m_VisionObservation_VisionObservationLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
