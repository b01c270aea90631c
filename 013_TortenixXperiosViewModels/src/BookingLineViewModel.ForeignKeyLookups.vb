' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class BookingLineViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If Not AcademicYear.HasValue Then Return Nothing
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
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

    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate; otherwise the list is searched again.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate as it is.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate Is Nothing OrElse ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not AdditionalInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AdditionalInformationForm; otherwise the list is searched again.
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = AdditionalInformationForm Then
                        m_AdditionalInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves AdditionalInformationForm as it is.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm Is Nothing OrElse AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
        Get
            Return m_AuditionTimeSlot_AuditionTimeSlotLK
        End Get
        Set(value As LKAuditionTimeSlotViewModel)
            ' Setting Nothing clears the cached entry and leaves AuditionTimeSlot as it is.
            m_AuditionTimeSlot_AuditionTimeSlotLK = value
            If m_AuditionTimeSlot_AuditionTimeSlotLK IsNot Nothing AndAlso (AuditionTimeSlot Is Nothing OrElse AuditionTimeSlot <> m_AuditionTimeSlot_AuditionTimeSlotLK.ID) Then
                AuditionTimeSlot = m_AuditionTimeSlot_AuditionTimeSlotLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Not Bursary1.HasValue Then Return Nothing
            If BursaryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Bursary1; otherwise the list is searched again.
            If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                For Each lookupItem As LKBursaryViewModel In BursaryLK
                    If lookupItem.ID = Bursary1 Then
                        m_Bursary1_BursaryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Bursary1_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Setting Nothing clears the cached entry and leaves Bursary1 as it is.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Bursary1 Is Nothing OrElse Bursary1 <> m_Bursary1_BursaryLK.ID) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Not Bursary2.HasValue Then Return Nothing
            If BursaryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Bursary2; otherwise the list is searched again.
            If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                For Each lookupItem As LKBursaryViewModel In BursaryLK
                    If lookupItem.ID = Bursary2 Then
                        m_Bursary2_BursaryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Bursary2_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Setting Nothing clears the cached entry and leaves Bursary2 as it is.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Bursary2 Is Nothing OrElse Bursary2 <> m_Bursary2_BursaryLK.ID) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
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

    Public Property ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
        Get
            If ExamBoardCentreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamCentre; otherwise the list is searched again.
            If m_ExamCentre_ExamBoardCentreLK Is Nothing OrElse m_ExamCentre_ExamBoardCentreLK.ID <> ExamCentre Then
                For Each lookupItem As LKExamBoardCentreViewModel In ExamBoardCentreLK
                    If lookupItem.ID = ExamCentre Then
                        m_ExamCentre_ExamBoardCentreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamCentre_ExamBoardCentreLK
        End Get
        Set(value As LKExamBoardCentreViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamCentre as it is.
            m_ExamCentre_ExamBoardCentreLK = value
            If m_ExamCentre_ExamBoardCentreLK IsNot Nothing AndAlso ExamCentre <> m_ExamCentre_ExamBoardCentreLK.ID Then
                ExamCentre = m_ExamCentre_ExamBoardCentreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel
        Get
            Return m_ExamSessionTimeSlot_ExamSessionTimeSlotLK
        End Get
        Set(value As LKExamSessionTimeSlotViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamSessionTimeSlot as it is.
            m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = value
            If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK IsNot Nothing AndAlso ExamSessionTimeSlot <> m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID Then
                ExamSessionTimeSlot = m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            If Not ResourceGroup.HasValue Then Return Nothing
            If ResourceGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceGroup; otherwise the list is searched again.
            If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
                For Each lookupItem As LKResourceGroupViewModel In ResourceGroupLK
                    If lookupItem.ID = ResourceGroup Then
                        m_ResourceGroup_ResourceGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceGroup_ResourceGroupLK
        End Get
        Set(value As LKResourceGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceGroup as it is.
            m_ResourceGroup_ResourceGroupLK = value
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso (ResourceGroup Is Nothing OrElse ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID) Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ServiceType; otherwise the list is searched again.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = ServiceType Then
                        m_ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ServiceType as it is.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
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

    Public Property TransferedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            Return m_TransferedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves TransferedFrom as it is.
            m_TransferedFrom_TuitionApplicantLK = value
            If m_TransferedFrom_TuitionApplicantLK IsNot Nothing AndAlso (TransferedFrom Is Nothing OrElse TransferedFrom <> m_TransferedFrom_TuitionApplicantLK.ID) Then
                TransferedFrom = m_TransferedFrom_TuitionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Not VATCode.HasValue Then Return Nothing
            If VATCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VATCode; otherwise the list is searched again.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                    If lookupItem.ID = VATCode Then
                        m_VATCode_VATCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves VATCode as it is.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode Is Nothing OrElse VATCode <> m_VATCode_VATCodeLK.ID) Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
