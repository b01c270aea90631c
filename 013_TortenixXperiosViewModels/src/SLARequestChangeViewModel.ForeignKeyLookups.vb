' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SLARequestChangeViewModel

    Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
        Get
            Return m_ActivityPlan_ActivityPlanLK
        End Get
        Set(value As LKActivityPlanViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlan as it is.
            m_ActivityPlan_ActivityPlanLK = value
            If m_ActivityPlan_ActivityPlanLK IsNot Nothing AndAlso (ActivityPlan Is Nothing OrElse ActivityPlan <> m_ActivityPlan_ActivityPlanLK.ID) Then
                ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso ContactID <> m_ContactID_ContactLK.ID Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property SchoolID_SchoolLK As LKSchoolViewModel
        Get
            Return m_SchoolID_SchoolLK
        End Get
        Set(value As LKSchoolViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolID as it is.
            m_SchoolID_SchoolLK = value
            If m_SchoolID_SchoolLK IsNot Nothing AndAlso SchoolID <> m_SchoolID_SchoolLK.ID Then
                SchoolID = m_SchoolID_SchoolLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
