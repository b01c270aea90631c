' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DataPointViewModel

    Public Property Campaign_CampaignLK As LKCampaignViewModel
        Get
            If CampaignLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Campaign; otherwise the list is searched again.
            If m_Campaign_CampaignLK Is Nothing OrElse m_Campaign_CampaignLK.ID <> Campaign Then
                For Each lookupItem As LKCampaignViewModel In CampaignLK
                    If lookupItem.ID = Campaign Then
                        m_Campaign_CampaignLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Campaign_CampaignLK
        End Get
        Set(value As LKCampaignViewModel)
            ' Setting Nothing clears the cached entry and leaves Campaign as it is.
            m_Campaign_CampaignLK = value
            If m_Campaign_CampaignLK IsNot Nothing AndAlso Campaign <> m_Campaign_CampaignLK.ID Then
                Campaign = m_Campaign_CampaignLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
