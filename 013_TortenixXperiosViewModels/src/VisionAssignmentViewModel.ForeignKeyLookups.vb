' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionAssignmentViewModel

    Public Property Moderator_TeacherLK As LKTeacherViewModel
        Get
            If Not Moderator.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Moderator; otherwise the list is searched again.
            If m_Moderator_TeacherLK Is Nothing OrElse m_Moderator_TeacherLK.ID <> Moderator Then
                m_Moderator_TeacherLK = Nothing
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = Moderator Then
                        m_Moderator_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Moderator_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves Moderator as it is.
            m_Moderator_TeacherLK = value
            If m_Moderator_TeacherLK IsNot Nothing AndAlso (Moderator Is Nothing OrElse Moderator <> m_Moderator_TeacherLK.ID) Then
                Moderator = m_Moderator_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Partner_TeacherLK As LKTeacherViewModel
        Get
            If Not Partner.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Partner; otherwise the list is searched again.
            If m_Partner_TeacherLK Is Nothing OrElse m_Partner_TeacherLK.ID <> Partner Then
                m_Partner_TeacherLK = Nothing
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = Partner Then
                        m_Partner_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Partner_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves Partner as it is.
            m_Partner_TeacherLK = value
            If m_Partner_TeacherLK IsNot Nothing AndAlso (Partner Is Nothing OrElse Partner <> m_Partner_TeacherLK.ID) Then
                Partner = m_Partner_TeacherLK.ID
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
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherID; otherwise the list is searched again.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                m_TeacherID_TeacherLK = Nothing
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
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso TeacherID <> m_TeacherID_TeacherLK.ID Then
                TeacherID = m_TeacherID_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VisionPeriod_VisionPeriodLK As LKVisionPeriodViewModel
        Get
            If VisionPeriodLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionPeriod; otherwise the list is searched again.
            If m_VisionPeriod_VisionPeriodLK Is Nothing OrElse m_VisionPeriod_VisionPeriodLK.ID <> VisionPeriod Then
                m_VisionPeriod_VisionPeriodLK = Nothing
                For Each lookupItem As LKVisionPeriodViewModel In VisionPeriodLK
                    If lookupItem.ID = VisionPeriod Then
                        m_VisionPeriod_VisionPeriodLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionPeriod_VisionPeriodLK
        End Get
        Set(value As LKVisionPeriodViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionPeriod as it is.
            m_VisionPeriod_VisionPeriodLK = value
            If m_VisionPeriod_VisionPeriodLK IsNot Nothing AndAlso VisionPeriod <> m_VisionPeriod_VisionPeriodLK.ID Then
                VisionPeriod = m_VisionPeriod_VisionPeriodLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VisionWorkflow_VisionWorkflowLK As LKVisionWorkflowViewModel
        Get
            If VisionWorkflowLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionWorkflow; otherwise the list is searched again.
            If m_VisionWorkflow_VisionWorkflowLK Is Nothing OrElse m_VisionWorkflow_VisionWorkflowLK.ID <> VisionWorkflow Then
                m_VisionWorkflow_VisionWorkflowLK = Nothing
                For Each lookupItem As LKVisionWorkflowViewModel In VisionWorkflowLK
                    If lookupItem.ID = VisionWorkflow Then
                        m_VisionWorkflow_VisionWorkflowLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionWorkflow_VisionWorkflowLK
        End Get
        Set(value As LKVisionWorkflowViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionWorkflow as it is.
            m_VisionWorkflow_VisionWorkflowLK = value
            If m_VisionWorkflow_VisionWorkflowLK IsNot Nothing AndAlso VisionWorkflow <> m_VisionWorkflow_VisionWorkflowLK.ID Then
                VisionWorkflow = m_VisionWorkflow_VisionWorkflowLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
