' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PupilExamViewModel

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

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilID as it is.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If Not TeacherID.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherID; otherwise the list is searched again.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = TeacherID Then
                        m_TeacherID_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherID as it is.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso (TeacherID Is Nothing OrElse TeacherID <> m_TeacherID_TeacherLK.ID) Then
                TeacherID = m_TeacherID_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
