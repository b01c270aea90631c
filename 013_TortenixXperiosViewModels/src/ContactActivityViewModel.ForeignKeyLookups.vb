' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ContactActivityViewModel

    Public Property CampaignStage_CampaignStageLK As LKCampaignStageViewModel
        Get
            If Not CampaignStage.HasValue Then Return Nothing
            If CampaignStageLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals CampaignStage; otherwise the list is searched again.
            If m_CampaignStage_CampaignStageLK Is Nothing OrElse m_CampaignStage_CampaignStageLK.ID <> CampaignStage Then
                For Each lookupItem As LKCampaignStageViewModel In CampaignStageLK
                    If lookupItem.ID = CampaignStage Then
                        m_CampaignStage_CampaignStageLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_CampaignStage_CampaignStageLK
        End Get
        Set(value As LKCampaignStageViewModel)
            ' Setting Nothing clears the cached entry and leaves CampaignStage as it is.
            m_CampaignStage_CampaignStageLK = value
            If m_CampaignStage_CampaignStageLK IsNot Nothing AndAlso (CampaignStage Is Nothing OrElse CampaignStage <> m_CampaignStage_CampaignStageLK.ID) Then
                CampaignStage = m_CampaignStage_CampaignStageLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property UserID_ContactLK As LKContactViewModel
        Get
            Return m_UserID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves UserID as it is.
            m_UserID_ContactLK = value
            If m_UserID_ContactLK IsNot Nothing AndAlso UserID <> m_UserID_ContactLK.ID Then
                UserID = m_UserID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
