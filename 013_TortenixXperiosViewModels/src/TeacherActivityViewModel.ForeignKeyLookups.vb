' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherActivityViewModel

    Public Property Activity_ActivityLK As LKActivityViewModel
        Get
            If ActivityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Activity; otherwise the list is searched again.
            If m_Activity_ActivityLK Is Nothing OrElse m_Activity_ActivityLK.ID <> Activity Then
                For Each lookupItem As LKActivityViewModel In ActivityLK
                    If lookupItem.ID = Activity Then
                        m_Activity_ActivityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Activity_ActivityLK
        End Get
        Set(value As LKActivityViewModel)
            ' Setting Nothing clears the cached entry and leaves Activity as it is.
            m_Activity_ActivityLK = value
            If m_Activity_ActivityLK IsNot Nothing AndAlso Activity <> m_Activity_ActivityLK.ID Then
                Activity = m_Activity_ActivityLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ToAssessment_AssessmentLK As LKAssessmentViewModel
        Get
            If AssessmentLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ToAssessment; otherwise the list is searched again.
            If m_ToAssessment_AssessmentLK Is Nothing OrElse m_ToAssessment_AssessmentLK.ID <> ToAssessment Then
                For Each lookupItem As LKAssessmentViewModel In AssessmentLK
                    If lookupItem.ID = ToAssessment Then
                        m_ToAssessment_AssessmentLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ToAssessment_AssessmentLK
        End Get
        Set(value As LKAssessmentViewModel)
            ' Setting Nothing clears the cached entry and leaves ToAssessment as it is.
            m_ToAssessment_AssessmentLK = value
            If m_ToAssessment_AssessmentLK IsNot Nothing AndAlso ToAssessment <> m_ToAssessment_AssessmentLK.ID Then
                ToAssessment = m_ToAssessment_AssessmentLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
