' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExamRecordViewModel

    Public Property Activity_ActivityLK As LKActivityViewModel
        Get
            If Not Activity.HasValue Then Return Nothing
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
            If m_Activity_ActivityLK IsNot Nothing AndAlso (Activity Is Nothing OrElse Activity <> m_Activity_ActivityLK.ID) Then
                Activity = m_Activity_ActivityLK.ID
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
            If Not ExamBoardGrade.HasValue Then Return Nothing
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
            If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing AndAlso (ExamBoardGrade Is Nothing OrElse ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID) Then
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
            If Not ExamBoard.HasValue Then Return Nothing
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
            If m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso (ExamBoard Is Nothing OrElse ExamBoard <> m_ExamBoard_ExamBoardLK.ID) Then
                ExamBoard = m_ExamBoard_ExamBoardLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
        Get
            Return m_GroupMemberID_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupMemberID as it is.
            m_GroupMemberID_GroupMemberLK = value
            If m_GroupMemberID_GroupMemberLK IsNot Nothing AndAlso (GroupMemberID Is Nothing OrElse GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID) Then
                GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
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

    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            If Not Subject.HasValue Then Return Nothing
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
            If m_Subject_SubjectLK IsNot Nothing AndAlso (Subject Is Nothing OrElse Subject <> m_Subject_SubjectLK.ID) Then
                Subject = m_Subject_SubjectLK.ID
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

    Public Property TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            Return m_TuitionApplicant_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionApplicant as it is.
            m_TuitionApplicant_TuitionApplicantLK = value
            If m_TuitionApplicant_TuitionApplicantLK IsNot Nothing AndAlso (TuitionApplicant Is Nothing OrElse TuitionApplicant <> m_TuitionApplicant_TuitionApplicantLK.ID) Then
                TuitionApplicant = m_TuitionApplicant_TuitionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
