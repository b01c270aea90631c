' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExamSessionGradeViewModel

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

    Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
        Get
            If ExamSessionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamSession; otherwise the list is searched again.
            If m_ExamSession_ExamSessionLK Is Nothing OrElse m_ExamSession_ExamSessionLK.ID <> ExamSession Then
                For Each lookupItem As LKExamSessionViewModel In ExamSessionLK
                    If lookupItem.ID = ExamSession Then
                        m_ExamSession_ExamSessionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamSession_ExamSessionLK
        End Get
        Set(value As LKExamSessionViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamSession as it is.
            m_ExamSession_ExamSessionLK = value
            If m_ExamSession_ExamSessionLK IsNot Nothing AndAlso ExamSession <> m_ExamSession_ExamSessionLK.ID Then
                ExamSession = m_ExamSession_ExamSessionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
