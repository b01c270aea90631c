' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class RequestConnectionViewModel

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

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso (ContactID Is Nothing OrElse ContactID <> m_ContactID_ContactLK.ID) Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
        Get
            If Not EthnicGroup.HasValue Then Return Nothing
            If EthnicGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals EthnicGroup; otherwise the list is searched again.
            If m_EthnicGroup_EthnicGroupLK Is Nothing OrElse m_EthnicGroup_EthnicGroupLK.ID <> EthnicGroup Then
                For Each lookupItem As LKEthnicGroupViewModel In EthnicGroupLK
                    If lookupItem.ID = EthnicGroup Then
                        m_EthnicGroup_EthnicGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_EthnicGroup_EthnicGroupLK
        End Get
        Set(value As LKEthnicGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves EthnicGroup as it is.
            m_EthnicGroup_EthnicGroupLK = value
            If m_EthnicGroup_EthnicGroupLK IsNot Nothing AndAlso (EthnicGroup Is Nothing OrElse EthnicGroup <> m_EthnicGroup_EthnicGroupLK.ID) Then
                EthnicGroup = m_EthnicGroup_EthnicGroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Gender_GenderLK As LKGenderViewModel
        Get
            If Not Gender.HasValue Then Return Nothing
            If GenderLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Gender; otherwise the list is searched again.
            If m_Gender_GenderLK Is Nothing OrElse m_Gender_GenderLK.ID <> Gender Then
                For Each lookupItem As LKGenderViewModel In GenderLK
                    If lookupItem.ID = Gender Then
                        m_Gender_GenderLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Gender_GenderLK
        End Get
        Set(value As LKGenderViewModel)
            ' Setting Nothing clears the cached entry and leaves Gender as it is.
            m_Gender_GenderLK = value
            If m_Gender_GenderLK IsNot Nothing AndAlso (Gender Is Nothing OrElse Gender <> m_Gender_GenderLK.ID) Then
                Gender = m_Gender_GenderLK.ID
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
            If Not HireRemission.HasValue Then Return Nothing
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
            If m_HireRemission_RemissionLK IsNot Nothing AndAlso (HireRemission Is Nothing OrElse HireRemission <> m_HireRemission_RemissionLK.ID) Then
                HireRemission = m_HireRemission_RemissionLK.ID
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
            If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID Is Nothing OrElse PupilID <> m_PupilID_PupilLK.ID) Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
        Get
            If Not RelationshipType.HasValue Then Return Nothing
            If RelationshipTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals RelationshipType; otherwise the list is searched again.
            If m_RelationshipType_RelationshipTypeLK Is Nothing OrElse m_RelationshipType_RelationshipTypeLK.ID <> RelationshipType Then
                For Each lookupItem As LKRelationshipTypeViewModel In RelationshipTypeLK
                    If lookupItem.ID = RelationshipType Then
                        m_RelationshipType_RelationshipTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_RelationshipType_RelationshipTypeLK
        End Get
        Set(value As LKRelationshipTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves RelationshipType as it is.
            m_RelationshipType_RelationshipTypeLK = value
            If m_RelationshipType_RelationshipTypeLK IsNot Nothing AndAlso (RelationshipType Is Nothing OrElse RelationshipType <> m_RelationshipType_RelationshipTypeLK.ID) Then
                RelationshipType = m_RelationshipType_RelationshipTypeLK.ID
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

    Public Property ResourceType_ResourceTypeLK As LKResourceTypeViewModel
        Get
            If Not ResourceType.HasValue Then Return Nothing
            If ResourceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceType; otherwise the list is searched again.
            If m_ResourceType_ResourceTypeLK Is Nothing OrElse m_ResourceType_ResourceTypeLK.ID <> ResourceType Then
                For Each lookupItem As LKResourceTypeViewModel In ResourceTypeLK
                    If lookupItem.ID = ResourceType Then
                        m_ResourceType_ResourceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceType_ResourceTypeLK
        End Get
        Set(value As LKResourceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceType as it is.
            m_ResourceType_ResourceTypeLK = value
            If m_ResourceType_ResourceTypeLK IsNot Nothing AndAlso (ResourceType Is Nothing OrElse ResourceType <> m_ResourceType_ResourceTypeLK.ID) Then
                ResourceType = m_ResourceType_ResourceTypeLK.ID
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

End Class
