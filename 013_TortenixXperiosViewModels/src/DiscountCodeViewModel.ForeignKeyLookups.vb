' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DiscountCodeViewModel

    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            If Not ActivityLevel.HasValue Then Return Nothing
            If ActivityLevelLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityLevel; otherwise the list is searched again.
            If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                For Each lookupItem As LKActivityLevelViewModel In ActivityLevelLK
                    If lookupItem.ID = ActivityLevel Then
                        m_ActivityLevel_ActivityLevelLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityLevel_ActivityLevelLK
        End Get
        Set(value As LKActivityLevelViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityLevel as it is.
            m_ActivityLevel_ActivityLevelLK = value
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso (ActivityLevel Is Nothing OrElse ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
        Get
            If Not ActivitySection.HasValue Then Return Nothing
            If ActivitySectionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivitySection; otherwise the list is searched again.
            If m_ActivitySection_ActivitySectionLK Is Nothing OrElse m_ActivitySection_ActivitySectionLK.ID <> ActivitySection Then
                For Each lookupItem As LKActivitySectionViewModel In ActivitySectionLK
                    If lookupItem.ID = ActivitySection Then
                        m_ActivitySection_ActivitySectionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivitySection_ActivitySectionLK
        End Get
        Set(value As LKActivitySectionViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivitySection as it is.
            m_ActivitySection_ActivitySectionLK = value
            If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso (ActivitySection Is Nothing OrElse ActivitySection <> m_ActivitySection_ActivitySectionLK.ID) Then
                ActivitySection = m_ActivitySection_ActivitySectionLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Audition_AuditionLK As LKAuditionViewModel
        Get
            If Not Audition.HasValue Then Return Nothing
            If AuditionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Audition; otherwise the list is searched again.
            If m_Audition_AuditionLK Is Nothing OrElse m_Audition_AuditionLK.ID <> Audition Then
                For Each lookupItem As LKAuditionViewModel In AuditionLK
                    If lookupItem.ID = Audition Then
                        m_Audition_AuditionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Audition_AuditionLK
        End Get
        Set(value As LKAuditionViewModel)
            ' Setting Nothing clears the cached entry and leaves Audition as it is.
            m_Audition_AuditionLK = value
            If m_Audition_AuditionLK IsNot Nothing AndAlso (Audition Is Nothing OrElse Audition <> m_Audition_AuditionLK.ID) Then
                Audition = m_Audition_AuditionLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property EventID_EventLK As LKEventViewModel
        Get
            If Not EventID.HasValue Then Return Nothing
            If EventLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals EventID; otherwise the list is searched again.
            If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then
                For Each lookupItem As LKEventViewModel In EventLK
                    If lookupItem.ID = EventID Then
                        m_EventID_EventLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_EventID_EventLK
        End Get
        Set(value As LKEventViewModel)
            ' Setting Nothing clears the cached entry and leaves EventID as it is.
            m_EventID_EventLK = value
            If m_EventID_EventLK IsNot Nothing AndAlso (EventID Is Nothing OrElse EventID <> m_EventID_EventLK.ID) Then
                EventID = m_EventID_EventLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
        Get
            If Not ExamSession.HasValue Then Return Nothing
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
            If m_ExamSession_ExamSessionLK IsNot Nothing AndAlso (ExamSession Is Nothing OrElse ExamSession <> m_ExamSession_ExamSessionLK.ID) Then
                ExamSession = m_ExamSession_ExamSessionLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not ServiceType.HasValue Then Return Nothing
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
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso (ServiceType Is Nothing OrElse ServiceType <> m_ServiceType_ServiceTypeLK.ID) Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
