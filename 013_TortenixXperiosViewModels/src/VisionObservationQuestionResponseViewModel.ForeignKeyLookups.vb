' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionObservationQuestionResponseViewModel

    Public Property VisionObservationCategoryResponse_VisionObservationCategoryResponseLK As LKVisionObservationCategoryResponseViewModel
        Get
            If VisionObservationCategoryResponseLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservationCategoryResponse; otherwise the list is searched again.
            If m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK Is Nothing OrElse m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID <> VisionObservationCategoryResponse Then
                m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = Nothing
                For Each lookupItem As LKVisionObservationCategoryResponseViewModel In VisionObservationCategoryResponseLK
                    If lookupItem.ID = VisionObservationCategoryResponse Then
                        m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
        End Get
        Set(value As LKVisionObservationCategoryResponseViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservationCategoryResponse as it is.
            m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = value
            If m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK IsNot Nothing AndAlso VisionObservationCategoryResponse <> m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID Then
                VisionObservationCategoryResponse = m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VisionObservationQuestion_VisionObservationQuestionLK As LKVisionObservationQuestionViewModel
        Get
            If VisionObservationQuestionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservationQuestion; otherwise the list is searched again.
            If m_VisionObservationQuestion_VisionObservationQuestionLK Is Nothing OrElse m_VisionObservationQuestion_VisionObservationQuestionLK.ID <> VisionObservationQuestion Then
                m_VisionObservationQuestion_VisionObservationQuestionLK = Nothing
                For Each lookupItem As LKVisionObservationQuestionViewModel In VisionObservationQuestionLK
                    If lookupItem.ID = VisionObservationQuestion Then
                        m_VisionObservationQuestion_VisionObservationQuestionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservationQuestion_VisionObservationQuestionLK
        End Get
        Set(value As LKVisionObservationQuestionViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservationQuestion as it is.
            m_VisionObservationQuestion_VisionObservationQuestionLK = value
            If m_VisionObservationQuestion_VisionObservationQuestionLK IsNot Nothing AndAlso VisionObservationQuestion <> m_VisionObservationQuestion_VisionObservationQuestionLK.ID Then
                VisionObservationQuestion = m_VisionObservationQuestion_VisionObservationQuestionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
