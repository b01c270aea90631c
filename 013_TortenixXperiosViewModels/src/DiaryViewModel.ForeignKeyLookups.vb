' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DiaryViewModel

    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            Return m_AcademicYearTerm_AcademicYearTermLK
        End Get
        Set(value As LKAcademicYearTermViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYearTerm as it is.
            m_AcademicYearTerm_AcademicYearTermLK = value
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm Is Nothing OrElse AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID) Then
                AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse Not Nullable.Equals(CType(m_AcademicYear_AcademicYearLK.ID, Guid?), AcademicYear) Then
                m_AcademicYear_AcademicYearLK = AcademicYearLK?.FirstOrDefault(Function(x) Nullable.Equals(CType(x.ID, Guid?), AcademicYear))
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear Is Nothing OrElse AcademicYear <> m_AcademicYear_AcademicYearLK.ID) Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
        Get
            Return m_ActivityPlanYear_ActivityPlanYearLK
        End Get
        Set(value As LKActivityPlanYearViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlanYear as it is.
            m_ActivityPlanYear_ActivityPlanYearLK = value
            If m_ActivityPlanYear_ActivityPlanYearLK IsNot Nothing AndAlso (ActivityPlanYear Is Nothing OrElse ActivityPlanYear <> m_ActivityPlanYear_ActivityPlanYearLK.ID) Then
                ActivityPlanYear = m_ActivityPlanYear_ActivityPlanYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Assessment_AssessmentLK As LKAssessmentViewModel
        Get
            Return m_Assessment_AssessmentLK
        End Get
        Set(value As LKAssessmentViewModel)
            ' Setting Nothing clears the cached entry and leaves Assessment as it is.
            m_Assessment_AssessmentLK = value
            If m_Assessment_AssessmentLK IsNot Nothing AndAlso (Assessment Is Nothing OrElse Assessment <> m_Assessment_AssessmentLK.ID) Then
                Assessment = m_Assessment_AssessmentLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property CentreID_CentreLK As LKCentreViewModel
        Get
            Return m_CentreID_CentreLK
        End Get
        Set(value As LKCentreViewModel)
            ' Setting Nothing clears the cached entry and leaves CentreID as it is.
            m_CentreID_CentreLK = value
            If m_CentreID_CentreLK IsNot Nothing AndAlso (CentreID Is Nothing OrElse CentreID <> m_CentreID_CentreLK.ID) Then
                CentreID = m_CentreID_CentreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ConsultationEventBooking_ConsultationEventBookingLK As LKConsultationEventBookingViewModel
        Get
            Return m_ConsultationEventBooking_ConsultationEventBookingLK
        End Get
        Set(value As LKConsultationEventBookingViewModel)
            ' Setting Nothing clears the cached entry and leaves ConsultationEventBooking as it is.
            m_ConsultationEventBooking_ConsultationEventBookingLK = value
            If m_ConsultationEventBooking_ConsultationEventBookingLK IsNot Nothing AndAlso (ConsultationEventBooking Is Nothing OrElse ConsultationEventBooking <> m_ConsultationEventBooking_ConsultationEventBookingLK.ID) Then
                ConsultationEventBooking = m_ConsultationEventBooking_ConsultationEventBookingLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ConsultationEventSession_ConsultationEventSessionLK As LKConsultationEventSessionViewModel
        Get
            Return m_ConsultationEventSession_ConsultationEventSessionLK
        End Get
        Set(value As LKConsultationEventSessionViewModel)
            ' Setting Nothing clears the cached entry and leaves ConsultationEventSession as it is.
            m_ConsultationEventSession_ConsultationEventSessionLK = value
            If m_ConsultationEventSession_ConsultationEventSessionLK IsNot Nothing AndAlso (ConsultationEventSession Is Nothing OrElse ConsultationEventSession <> m_ConsultationEventSession_ConsultationEventSessionLK.ID) Then
                ConsultationEventSession = m_ConsultationEventSession_ConsultationEventSessionLK.ID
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

    Public Property OriginalDiaryID_DiaryLK As LKDiaryViewModel
        Get
            Return m_OriginalDiaryID_DiaryLK
        End Get
        Set(value As LKDiaryViewModel)
            ' Setting Nothing clears the cached entry and leaves OriginalDiaryID as it is.
            m_OriginalDiaryID_DiaryLK = value
            If m_OriginalDiaryID_DiaryLK IsNot Nothing AndAlso (OriginalDiaryID Is Nothing OrElse OriginalDiaryID <> m_OriginalDiaryID_DiaryLK.ID) Then
                OriginalDiaryID = m_OriginalDiaryID_DiaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel
        Get
            Return m_RegisterKey_RegisterKeyLK
        End Get
        Set(value As LKRegisterKeyViewModel)
            ' Setting Nothing clears the cached entry and leaves RegisterKey as it is.
            m_RegisterKey_RegisterKeyLK = value
            If m_RegisterKey_RegisterKeyLK IsNot Nothing AndAlso (RegisterKey Is Nothing OrElse RegisterKey <> m_RegisterKey_RegisterKeyLK.ID) Then
                RegisterKey = m_RegisterKey_RegisterKeyLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKey_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no register key lookup is loaded.
                Return RegisterKey_RegisterKeyLK?.DisplayName
            End If
        End Get
    End Property

    Public Property SchoolID_SchoolLK As LKSchoolViewModel
        Get
            Return m_SchoolID_SchoolLK
        End Get
        Set(value As LKSchoolViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolID as it is.
            m_SchoolID_SchoolLK = value
            If m_SchoolID_SchoolLK IsNot Nothing AndAlso (SchoolID Is Nothing OrElse SchoolID <> m_SchoolID_SchoolLK.ID) Then
                SchoolID = m_SchoolID_SchoolLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TaskResult_TaskResultLK As LKTaskResultViewModel
        Get
            Return m_TaskResult_TaskResultLK
        End Get
        Set(value As LKTaskResultViewModel)
            ' Setting Nothing clears the cached entry and leaves TaskResult as it is.
            m_TaskResult_TaskResultLK = value
            If m_TaskResult_TaskResultLK IsNot Nothing AndAlso (TaskResult Is Nothing OrElse TaskResult <> m_TaskResult_TaskResultLK.ID) Then
                TaskResult = m_TaskResult_TaskResultLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TeacherContract_TeacherContractLK As LKTeacherContractViewModel
        Get
            Return m_TeacherContract_TeacherContractLK
        End Get
        Set(value As LKTeacherContractViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherContract as it is.
            m_TeacherContract_TeacherContractLK = value
            If m_TeacherContract_TeacherContractLK IsNot Nothing AndAlso (TeacherContract Is Nothing OrElse TeacherContract <> m_TeacherContract_TeacherContractLK.ID) Then
                TeacherContract = m_TeacherContract_TeacherContractLK.ID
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

    Public Property VenueRoom_VenueRoomLK As LKVenueRoomViewModel
        Get
            Return m_VenueRoom_VenueRoomLK
        End Get
        Set(value As LKVenueRoomViewModel)
            ' Setting Nothing clears the cached entry and leaves VenueRoom as it is.
            m_VenueRoom_VenueRoomLK = value
            If m_VenueRoom_VenueRoomLK IsNot Nothing AndAlso (VenueRoom Is Nothing OrElse VenueRoom <> m_VenueRoom_VenueRoomLK.ID) Then
                VenueRoom = m_VenueRoom_VenueRoomLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
