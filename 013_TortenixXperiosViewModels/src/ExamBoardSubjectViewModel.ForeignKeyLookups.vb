' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExamBoardSubjectViewModel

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
