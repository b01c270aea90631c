' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class StudyMemberItemViewModel

    Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
        Get
            Return m_ActivityPlan_ActivityPlanLK
        End Get
        Set(value As LKActivityPlanViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlan as it is.
            m_ActivityPlan_ActivityPlanLK = value
            If m_ActivityPlan_ActivityPlanLK IsNot Nothing AndAlso ActivityPlan <> m_ActivityPlan_ActivityPlanLK.ID Then
                ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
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
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso Bursary1 <> m_Bursary1_BursaryLK.ID Then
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
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso Bursary2 <> m_Bursary2_BursaryLK.ID Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            If Not Remission.HasValue Then Return Nothing
            If RemissionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Remission; otherwise the list is searched again.
            If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                For Each lookupItem As LKRemissionViewModel In RemissionLK
                    If lookupItem.ID = Remission Then
                        m_Remission_RemissionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Remission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            ' Setting Nothing clears the cached entry and leaves Remission as it is.
            m_Remission_RemissionLK = value
            If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission Is Nothing OrElse Remission <> m_Remission_RemissionLK.ID) Then
                Remission = m_Remission_RemissionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property StudyItem_StudyItemLK As LKStudyItemViewModel
        Get
            If StudyItemLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals StudyItem; otherwise the list is searched again.
            If m_StudyItem_StudyItemLK Is Nothing OrElse m_StudyItem_StudyItemLK.ID <> StudyItem Then
                For Each lookupItem As LKStudyItemViewModel In StudyItemLK
                    If lookupItem.ID = StudyItem Then
                        m_StudyItem_StudyItemLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_StudyItem_StudyItemLK
        End Get
        Set(value As LKStudyItemViewModel)
            ' Setting Nothing clears the cached entry and leaves StudyItem as it is.
            m_StudyItem_StudyItemLK = value
            If m_StudyItem_StudyItemLK IsNot Nothing AndAlso StudyItem <> m_StudyItem_StudyItemLK.ID Then
                StudyItem = m_StudyItem_StudyItemLK.ID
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
            If m_StudyMember_StudyMemberLK IsNot Nothing AndAlso StudyMember <> m_StudyMember_StudyMemberLK.ID Then
                StudyMember = m_StudyMember_StudyMemberLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Not Subsidy.HasValue Then Return Nothing
            If SubsidyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Subsidy; otherwise the list is searched again.
            If m_Subsidy_SubsidyLK Is Nothing OrElse m_Subsidy_SubsidyLK.ID <> Subsidy Then
                For Each lookupItem As LKSubsidyViewModel In SubsidyLK
                    If lookupItem.ID = Subsidy Then
                        m_Subsidy_SubsidyLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Subsidy_SubsidyLK
        End Get
        Set(value As LKSubsidyViewModel)
            ' Setting Nothing clears the cached entry and leaves Subsidy as it is.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing AndAlso (Subsidy Is Nothing OrElse Subsidy <> m_Subsidy_SubsidyLK.ID) Then
                Subsidy = m_Subsidy_SubsidyLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
