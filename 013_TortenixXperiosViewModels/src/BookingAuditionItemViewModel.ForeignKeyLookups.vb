' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class BookingAuditionItemViewModel

    Public Property ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
        Get
            If ExamBoardGradeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamBoardGradeCurrentEstimate; otherwise the list is searched again.
            If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID <> ExamBoardGradeCurrentEstimate Then
                For Each lookupItem As LKExamBoardGradeViewModel In ExamBoardGradeLK
                    If lookupItem.ID = ExamBoardGradeCurrentEstimate Then
                        m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
        End Get
        Set(value As LKExamBoardGradeViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamBoardGradeCurrentEstimate as it is.
            m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = value
            If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing AndAlso ExamBoardGradeCurrentEstimate <> m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID Then
                ExamBoardGradeCurrentEstimate = m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
        Get
            If ExamBoardGradeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamBoardGrade; otherwise the list is searched again.
            If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade Then
                For Each lookupItem As LKExamBoardGradeViewModel In ExamBoardGradeLK
                    If lookupItem.ID = ExamBoardGrade Then
                        m_ExamBoardGrade_ExamBoardGradeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamBoardGrade_ExamBoardGradeLK
        End Get
        Set(value As LKExamBoardGradeViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamBoardGrade as it is.
            m_ExamBoardGrade_ExamBoardGradeLK = value
            If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing AndAlso ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID Then
                ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
        Get
            If ExamBoardLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamBoard; otherwise the list is searched again.
            If m_ExamBoard_ExamBoardLK Is Nothing OrElse m_ExamBoard_ExamBoardLK.ID <> ExamBoard Then
                For Each lookupItem As LKExamBoardViewModel In ExamBoardLK
                    If lookupItem.ID = ExamBoard Then
                        m_ExamBoard_ExamBoardLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamBoard_ExamBoardLK
        End Get
        Set(value As LKExamBoardViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamBoard as it is.
            m_ExamBoard_ExamBoardLK = value
            If m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso ExamBoard <> m_ExamBoard_ExamBoardLK.ID Then
                ExamBoard = m_ExamBoard_ExamBoardLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Genre_GenreLK As LKGenreViewModel
        Get
            If GenreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Genre; otherwise the list is searched again.
            If m_Genre_GenreLK Is Nothing OrElse m_Genre_GenreLK.ID <> Genre Then
                For Each lookupItem As LKGenreViewModel In GenreLK
                    If lookupItem.ID = Genre Then
                        m_Genre_GenreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Genre_GenreLK
        End Get
        Set(value As LKGenreViewModel)
            ' Setting Nothing clears the cached entry and leaves Genre as it is.
            m_Genre_GenreLK = value
            If m_Genre_GenreLK IsNot Nothing AndAlso Genre <> m_Genre_GenreLK.ID Then
                Genre = m_Genre_GenreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property LearningDuration_LearningDurationLK As LKLearningDurationViewModel
        Get
            If LearningDurationLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LearningDuration; otherwise the list is searched again.
            If m_LearningDuration_LearningDurationLK Is Nothing OrElse m_LearningDuration_LearningDurationLK.ID <> LearningDuration Then
                For Each lookupItem As LKLearningDurationViewModel In LearningDurationLK
                    If lookupItem.ID = LearningDuration Then
                        m_LearningDuration_LearningDurationLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LearningDuration_LearningDurationLK
        End Get
        Set(value As LKLearningDurationViewModel)
            ' Setting Nothing clears the cached entry and leaves LearningDuration as it is.
            m_LearningDuration_LearningDurationLK = value
            If m_LearningDuration_LearningDurationLK IsNot Nothing AndAlso LearningDuration <> m_LearningDuration_LearningDurationLK.ID Then
                LearningDuration = m_LearningDuration_LearningDurationLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            If SubjectLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Subject; otherwise the list is searched again.
            If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                For Each lookupItem As LKSubjectViewModel In SubjectLK
                    If lookupItem.ID = Subject Then
                        m_Subject_SubjectLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Subject_SubjectLK
        End Get
        Set(value As LKSubjectViewModel)
            ' Setting Nothing clears the cached entry and leaves Subject as it is.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK IsNot Nothing AndAlso Subject <> m_Subject_SubjectLK.ID Then
                Subject = m_Subject_SubjectLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
