' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ServiceRequestViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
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
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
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
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso ActivityRate <> m_ActivityRate_ActivityRateLK.ID Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Booker_BookerLK As LKBookerViewModel
        Get
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            ' Setting Nothing clears the cached entry and leaves Booker as it is.
            m_Booker_BookerLK = value
            If m_Booker_BookerLK IsNot Nothing AndAlso Booker <> m_Booker_BookerLK.ID Then
                Booker = m_Booker_BookerLK.ID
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
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then
                Debtor = m_Debtor_DebtorLK.ID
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

    Public Property ResourceID_ResourceLK As LKResourceViewModel
        Get
            Return m_ResourceID_ResourceLK
        End Get
        Set(value As LKResourceViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceID as it is.
            m_ResourceID_ResourceLK = value
            If m_ResourceID_ResourceLK IsNot Nothing AndAlso (ResourceID Is Nothing OrElse ResourceID <> m_ResourceID_ResourceLK.ID) Then
                ResourceID = m_ResourceID_ResourceLK.ID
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

    Public Property ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
        Get
            If ProspectusItemLK Is Nothing OrElse ProspectusItem Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ProspectusItem; otherwise the list is searched again.
            If m_ProspectusItem_ProspectusItemLK Is Nothing OrElse m_ProspectusItem_ProspectusItemLK.ID <> ProspectusItem Then
                For Each lookupItem As LKProspectusItemViewModel In ProspectusItemLK
                    If lookupItem.ID = ProspectusItem Then
                        m_ProspectusItem_ProspectusItemLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ProspectusItem_ProspectusItemLK
        End Get
        Set(value As LKProspectusItemViewModel)
            ' Setting Nothing clears the cached entry and leaves ProspectusItem as it is.
            m_ProspectusItem_ProspectusItemLK = value
            If m_ProspectusItem_ProspectusItemLK IsNot Nothing AndAlso (ProspectusItem Is Nothing OrElse ProspectusItem <> m_ProspectusItem_ProspectusItemLK.ID) Then
                ProspectusItem = m_ProspectusItem_ProspectusItemLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
