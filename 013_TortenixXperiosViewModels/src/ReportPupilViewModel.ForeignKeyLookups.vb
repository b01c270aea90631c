' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ReportPupilViewModel

    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves AuditionApplicant as it is.
            m_AuditionApplicant_AuditionApplicantLK = value
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing AndAlso (AuditionApplicant Is Nothing OrElse AuditionApplicant <> m_AuditionApplicant_AuditionApplicantLK.ID) Then
                AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property EventDelegate_EventDelegateLK As LKEventDelegateViewModel
        Get
            Return m_EventDelegate_EventDelegateLK
        End Get
        Set(value As LKEventDelegateViewModel)
            ' Setting Nothing clears the cached entry and leaves EventDelegate as it is.
            m_EventDelegate_EventDelegateLK = value
            If m_EventDelegate_EventDelegateLK IsNot Nothing AndAlso (EventDelegate Is Nothing OrElse EventDelegate <> m_EventDelegate_EventDelegateLK.ID) Then
                EventDelegate = m_EventDelegate_EventDelegateLK.ID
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

    Public Property ReportAuthorisedBy_ContactLK As LKContactViewModel
        Get
            Return m_ReportAuthorisedBy_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportAuthorisedBy as it is.
            m_ReportAuthorisedBy_ContactLK = value
            If m_ReportAuthorisedBy_ContactLK IsNot Nothing AndAlso (ReportAuthorisedBy Is Nothing OrElse ReportAuthorisedBy <> m_ReportAuthorisedBy_ContactLK.ID) Then
                ReportAuthorisedBy = m_ReportAuthorisedBy_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ReportPeriod_ReportPeriodLK As LKReportPeriodViewModel
        Get
            If ReportPeriodLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportPeriod; otherwise the list is searched again.
            If m_ReportPeriod_ReportPeriodLK Is Nothing OrElse m_ReportPeriod_ReportPeriodLK.ID <> ReportPeriod Then
                For Each lookupItem As LKReportPeriodViewModel In ReportPeriodLK
                    If lookupItem.ID = ReportPeriod Then
                        m_ReportPeriod_ReportPeriodLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportPeriod_ReportPeriodLK
        End Get
        Set(value As LKReportPeriodViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportPeriod as it is.
            m_ReportPeriod_ReportPeriodLK = value
            If m_ReportPeriod_ReportPeriodLK IsNot Nothing AndAlso ReportPeriod <> m_ReportPeriod_ReportPeriodLK.ID Then
                ReportPeriod = m_ReportPeriod_ReportPeriodLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property StudyMember_StudyMemberLK As LKStudyMemberViewModel
        Get
            Return m_StudyMember_StudyMemberLK
        End Get
        Set(value As LKStudyMemberViewModel)
            ' Setting Nothing clears the cached entry and leaves StudyMember as it is.
            m_StudyMember_StudyMemberLK = value
            If m_StudyMember_StudyMemberLK IsNot Nothing AndAlso (StudyMember Is Nothing OrElse StudyMember <> m_StudyMember_StudyMemberLK.ID) Then
                StudyMember = m_StudyMember_StudyMemberLK.ID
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

    Public Property ReportTeacherID_TeacherLK As LKTeacherViewModel
        Get
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportTeacherID; otherwise the list is searched again.
            If m_ReportTeacherID_TeacherLK Is Nothing OrElse m_ReportTeacherID_TeacherLK.ID <> ReportTeacherID Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = ReportTeacherID Then
                        m_ReportTeacherID_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportTeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportTeacherID as it is.
            m_ReportTeacherID_TeacherLK = value
            If m_ReportTeacherID_TeacherLK IsNot Nothing AndAlso ReportTeacherID <> m_ReportTeacherID_TeacherLK.ID Then
                ReportTeacherID = m_ReportTeacherID_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
