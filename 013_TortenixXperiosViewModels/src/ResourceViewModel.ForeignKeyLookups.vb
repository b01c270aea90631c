' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ResourceViewModel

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
                Modified = True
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
                Modified = True
            End If
        End Set
    End Property

    Public Property ResourceLocation_ResourceLocationLK As LKResourceLocationViewModel
        Get
            If Not ResourceLocation.HasValue Then Return Nothing
            If ResourceLocationLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceLocation; otherwise the list is searched again.
            If m_ResourceLocation_ResourceLocationLK Is Nothing OrElse m_ResourceLocation_ResourceLocationLK.ID <> ResourceLocation Then
                For Each lookupItem As LKResourceLocationViewModel In ResourceLocationLK
                    If lookupItem.ID = ResourceLocation Then
                        m_ResourceLocation_ResourceLocationLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceLocation_ResourceLocationLK
        End Get
        Set(value As LKResourceLocationViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceLocation as it is.
            m_ResourceLocation_ResourceLocationLK = value
            If m_ResourceLocation_ResourceLocationLK IsNot Nothing AndAlso (ResourceLocation Is Nothing OrElse ResourceLocation <> m_ResourceLocation_ResourceLocationLK.ID) Then
                ResourceLocation = m_ResourceLocation_ResourceLocationLK.ID
                Modified = True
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
                Modified = True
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
                Modified = True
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
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' A resource has no category of its own: its category is its resource group's
    ''' (ResourceGroup_ResourceCategory), looked up in ResourceCategoryLK.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
        Get
            If ResourceCategoryLK Is Nothing OrElse ResourceGroup_ResourceGroupLK Is Nothing Then Return Nothing
            Return ResourceCategoryLK.FirstOrDefault(Function(x) x.ID = ResourceGroup_ResourceCategory)
        End Get
    End Property

End Class
