' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionAssignmentItemViewModel

    Public Property VisionWorkflowItem_VisionWorkflowItemLK As LKVisionWorkflowItemViewModel
        Get
            If VisionWorkflowItemLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionWorkflowItem; otherwise the list is searched again.
            If m_VisionWorkflowItem_VisionWorkflowItemLK Is Nothing OrElse m_VisionWorkflowItem_VisionWorkflowItemLK.ID <> VisionWorkflowItem Then
                For Each lookupItem As LKVisionWorkflowItemViewModel In VisionWorkflowItemLK
                    If lookupItem.ID = VisionWorkflowItem Then
                        m_VisionWorkflowItem_VisionWorkflowItemLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionWorkflowItem_VisionWorkflowItemLK
        End Get
        Set(value As LKVisionWorkflowItemViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionWorkflowItem as it is.
            m_VisionWorkflowItem_VisionWorkflowItemLK = value
            If m_VisionWorkflowItem_VisionWorkflowItemLK IsNot Nothing AndAlso VisionWorkflowItem <> m_VisionWorkflowItem_VisionWorkflowItemLK.ID Then
                VisionWorkflowItem = m_VisionWorkflowItem_VisionWorkflowItemLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
