' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class RemissionViewModel

    Public Property Funding_FundingLK As LKFundingViewModel
        Get
            If Not Funding.HasValue Then Return Nothing
            If FundingLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Funding; otherwise the list is searched again.
            If m_Funding_FundingLK Is Nothing OrElse m_Funding_FundingLK.ID <> Funding Then
                For Each lookupItem As LKFundingViewModel In FundingLK
                    If lookupItem.ID = Funding Then
                        m_Funding_FundingLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Funding_FundingLK
        End Get
        Set(value As LKFundingViewModel)
            ' Setting Nothing clears the cached entry and leaves Funding as it is.
            m_Funding_FundingLK = value
            If m_Funding_FundingLK IsNot Nothing AndAlso (Funding Is Nothing OrElse Funding <> m_Funding_FundingLK.ID) Then
                Funding = m_Funding_FundingLK.ID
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
