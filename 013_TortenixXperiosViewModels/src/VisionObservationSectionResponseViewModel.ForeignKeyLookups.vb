' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionObservationSectionResponseViewModel

    Public Property VisionAssignmentItem_VisionAssignmentItemLK As LKVisionAssignmentItemViewModel
        Get
            If VisionAssignmentItemLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionAssignmentItem; otherwise the list is searched again.
            If m_VisionAssignmentItem_VisionAssignmentItemLK Is Nothing OrElse m_VisionAssignmentItem_VisionAssignmentItemLK.ID <> VisionAssignmentItem Then
                For Each lookupItem As LKVisionAssignmentItemViewModel In VisionAssignmentItemLK
                    If lookupItem.ID = VisionAssignmentItem Then
                        m_VisionAssignmentItem_VisionAssignmentItemLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionAssignmentItem_VisionAssignmentItemLK
        End Get
        Set(value As LKVisionAssignmentItemViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionAssignmentItem as it is.
            m_VisionAssignmentItem_VisionAssignmentItemLK = value
            If m_VisionAssignmentItem_VisionAssignmentItemLK IsNot Nothing AndAlso VisionAssignmentItem <> m_VisionAssignmentItem_VisionAssignmentItemLK.ID Then
                VisionAssignmentItem = m_VisionAssignmentItem_VisionAssignmentItemLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
