' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ProspectusItemViewModel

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

    Public Property ActivityRate1_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate1.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate1; otherwise the list is searched again.
            If m_ActivityRate1_ActivityRateLK Is Nothing OrElse m_ActivityRate1_ActivityRateLK.ID <> ActivityRate1 Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate1 Then
                        m_ActivityRate1_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate1_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate1 as it is.
            m_ActivityRate1_ActivityRateLK = value
            If m_ActivityRate1_ActivityRateLK IsNot Nothing AndAlso (ActivityRate1 Is Nothing OrElse ActivityRate1 <> m_ActivityRate1_ActivityRateLK.ID) Then
                ActivityRate1 = m_ActivityRate1_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityRate2_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate2.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate2; otherwise the list is searched again.
            If m_ActivityRate2_ActivityRateLK Is Nothing OrElse m_ActivityRate2_ActivityRateLK.ID <> ActivityRate2 Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate2 Then
                        m_ActivityRate2_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate2_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate2 as it is.
            m_ActivityRate2_ActivityRateLK = value
            If m_ActivityRate2_ActivityRateLK IsNot Nothing AndAlso (ActivityRate2 Is Nothing OrElse ActivityRate2 <> m_ActivityRate2_ActivityRateLK.ID) Then
                ActivityRate2 = m_ActivityRate2_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityRate3_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate3.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate3; otherwise the list is searched again.
            If m_ActivityRate3_ActivityRateLK Is Nothing OrElse m_ActivityRate3_ActivityRateLK.ID <> ActivityRate3 Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate3 Then
                        m_ActivityRate3_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate3_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate3 as it is.
            m_ActivityRate3_ActivityRateLK = value
            If m_ActivityRate3_ActivityRateLK IsNot Nothing AndAlso (ActivityRate3 Is Nothing OrElse ActivityRate3 <> m_ActivityRate3_ActivityRateLK.ID) Then
                ActivityRate3 = m_ActivityRate3_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityRate4_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate4.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate4; otherwise the list is searched again.
            If m_ActivityRate4_ActivityRateLK Is Nothing OrElse m_ActivityRate4_ActivityRateLK.ID <> ActivityRate4 Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate4 Then
                        m_ActivityRate4_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate4_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate4 as it is.
            m_ActivityRate4_ActivityRateLK = value
            If m_ActivityRate4_ActivityRateLK IsNot Nothing AndAlso (ActivityRate4 Is Nothing OrElse ActivityRate4 <> m_ActivityRate4_ActivityRateLK.ID) Then
                ActivityRate4 = m_ActivityRate4_ActivityRateLK.ID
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

    Public Property HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not HireInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals HireInformationForm; otherwise the list is searched again.
            If m_HireInformationForm_TortenixFormLK Is Nothing OrElse m_HireInformationForm_TortenixFormLK.ID <> HireInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = HireInformationForm Then
                        m_HireInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_HireInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves HireInformationForm as it is.
            m_HireInformationForm_TortenixFormLK = value
            If m_HireInformationForm_TortenixFormLK IsNot Nothing AndAlso (HireInformationForm Is Nothing OrElse HireInformationForm <> m_HireInformationForm_TortenixFormLK.ID) Then
                HireInformationForm = m_HireInformationForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Prospectus_ProspectusLK As LKProspectusViewModel
        Get
            If Not Prospectus.HasValue Then Return Nothing
            If ProspectusLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Prospectus; otherwise the list is searched again.
            If m_Prospectus_ProspectusLK Is Nothing OrElse m_Prospectus_ProspectusLK.ID <> Prospectus Then
                For Each lookupItem As LKProspectusViewModel In ProspectusLK
                    If lookupItem.ID = Prospectus Then
                        m_Prospectus_ProspectusLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Prospectus_ProspectusLK
        End Get
        Set(value As LKProspectusViewModel)
            ' Setting Nothing clears the cached entry and leaves Prospectus as it is.
            m_Prospectus_ProspectusLK = value
            If m_Prospectus_ProspectusLK IsNot Nothing AndAlso (Prospectus Is Nothing OrElse Prospectus <> m_Prospectus_ProspectusLK.ID) Then
                Prospectus = m_Prospectus_ProspectusLK.ID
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

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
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
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VenueID_ContactLK As LKContactViewModel
        Get
            Return m_VenueID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves VenueID as it is.
            m_VenueID_ContactLK = value
            If m_VenueID_ContactLK IsNot Nothing AndAlso (VenueID Is Nothing OrElse VenueID <> m_VenueID_ContactLK.ID) Then
                VenueID = m_VenueID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
