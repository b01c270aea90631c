' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExamSessionTimeSlotViewModel

    Public Property ExamSessionApplicant_ExamSessionApplicantLK As LKExamSessionApplicantViewModel
        Get
            Return m_ExamSessionApplicant_ExamSessionApplicantLK
        End Get
        Set(value As LKExamSessionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamSessionApplicant as it is.
            m_ExamSessionApplicant_ExamSessionApplicantLK = value
            If m_ExamSessionApplicant_ExamSessionApplicantLK IsNot Nothing AndAlso (ExamSessionApplicant Is Nothing OrElse ExamSessionApplicant <> m_ExamSessionApplicant_ExamSessionApplicantLK.ID) Then
                ExamSessionApplicant = m_ExamSessionApplicant_ExamSessionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
