' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TuitionInviteViewModel

    Public Property ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
        Get
            Return m_ActivityPlanYear_ActivityPlanYearLK
        End Get
        Set(value As LKActivityPlanYearViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlanYear as it is.
            m_ActivityPlanYear_ActivityPlanYearLK = value
            If m_ActivityPlanYear_ActivityPlanYearLK IsNot Nothing AndAlso ActivityPlanYear <> m_ActivityPlanYear_ActivityPlanYearLK.ID Then
                ActivityPlanYear = m_ActivityPlanYear_ActivityPlanYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Setting Nothing clears the cached entry and leaves Debtor as it is.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso (Debtor Is Nothing OrElse Debtor <> m_Debtor_DebtorLK.ID) Then
                Debtor = m_Debtor_DebtorLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property HireActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not HireActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals HireActivityRate; otherwise the list is searched again.
            If m_HireActivityRate_ActivityRateLK Is Nothing OrElse m_HireActivityRate_ActivityRateLK.ID <> HireActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = HireActivityRate Then
                        m_HireActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_HireActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves HireActivityRate as it is.
            m_HireActivityRate_ActivityRateLK = value
            If m_HireActivityRate_ActivityRateLK IsNot Nothing AndAlso (HireActivityRate Is Nothing OrElse HireActivityRate <> m_HireActivityRate_ActivityRateLK.ID) Then
                HireActivityRate = m_HireActivityRate_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property HireRemission_RemissionLK As LKRemissionViewModel
        Get
            If RemissionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals HireRemission; otherwise the list is searched again.
            If m_HireRemission_RemissionLK Is Nothing OrElse m_HireRemission_RemissionLK.ID <> HireRemission Then
                For Each lookupItem As LKRemissionViewModel In RemissionLK
                    If lookupItem.ID = HireRemission Then
                        m_HireRemission_RemissionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_HireRemission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            ' Setting Nothing clears the cached entry and leaves HireRemission as it is.
            m_HireRemission_RemissionLK = value
            If m_HireRemission_RemissionLK IsNot Nothing AndAlso HireRemission <> m_HireRemission_RemissionLK.ID Then
                HireRemission = m_HireRemission_RemissionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property HireSubsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If SubsidyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals HireSubsidy; otherwise the list is searched again.
            If m_HireSubsidy_SubsidyLK Is Nothing OrElse m_HireSubsidy_SubsidyLK.ID <> HireSubsidy Then
                For Each lookupItem As LKSubsidyViewModel In SubsidyLK
                    If lookupItem.ID = HireSubsidy Then
                        m_HireSubsidy_SubsidyLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_HireSubsidy_SubsidyLK
        End Get
        Set(value As LKSubsidyViewModel)
            ' Setting Nothing clears the cached entry and leaves HireSubsidy as it is.
            m_HireSubsidy_SubsidyLK = value
            If m_HireSubsidy_SubsidyLK IsNot Nothing AndAlso HireSubsidy <> m_HireSubsidy_SubsidyLK.ID Then
                HireSubsidy = m_HireSubsidy_SubsidyLK.ID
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

    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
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
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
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

    Public Property TuitionActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TuitionActivityRate; otherwise the list is searched again.
            If m_TuitionActivityRate_ActivityRateLK Is Nothing OrElse m_TuitionActivityRate_ActivityRateLK.ID <> TuitionActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = TuitionActivityRate Then
                        m_TuitionActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TuitionActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionActivityRate as it is.
            m_TuitionActivityRate_ActivityRateLK = value
            If m_TuitionActivityRate_ActivityRateLK IsNot Nothing AndAlso TuitionActivityRate <> m_TuitionActivityRate_ActivityRateLK.ID Then
                TuitionActivityRate = m_TuitionActivityRate_ActivityRateLK.ID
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

    Public Property TuitionRemission_RemissionLK As LKRemissionViewModel
        Get
            If Not TuitionRemission.HasValue Then Return Nothing
            If RemissionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TuitionRemission; otherwise the list is searched again.
            If m_TuitionRemission_RemissionLK Is Nothing OrElse m_TuitionRemission_RemissionLK.ID <> TuitionRemission Then
                For Each lookupItem As LKRemissionViewModel In RemissionLK
                    If lookupItem.ID = TuitionRemission Then
                        m_TuitionRemission_RemissionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TuitionRemission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionRemission as it is.
            m_TuitionRemission_RemissionLK = value
            If m_TuitionRemission_RemissionLK IsNot Nothing AndAlso (TuitionRemission Is Nothing OrElse TuitionRemission <> m_TuitionRemission_RemissionLK.ID) Then
                TuitionRemission = m_TuitionRemission_RemissionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TuitionSubsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Not TuitionSubsidy.HasValue Then Return Nothing
            If SubsidyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TuitionSubsidy; otherwise the list is searched again.
            If m_TuitionSubsidy_SubsidyLK Is Nothing OrElse m_TuitionSubsidy_SubsidyLK.ID <> TuitionSubsidy Then
                For Each lookupItem As LKSubsidyViewModel In SubsidyLK
                    If lookupItem.ID = TuitionSubsidy Then
                        m_TuitionSubsidy_SubsidyLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TuitionSubsidy_SubsidyLK
        End Get
        Set(value As LKSubsidyViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionSubsidy as it is.
            m_TuitionSubsidy_SubsidyLK = value
            If m_TuitionSubsidy_SubsidyLK IsNot Nothing AndAlso (TuitionSubsidy Is Nothing OrElse TuitionSubsidy <> m_TuitionSubsidy_SubsidyLK.ID) Then
                TuitionSubsidy = m_TuitionSubsidy_SubsidyLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
