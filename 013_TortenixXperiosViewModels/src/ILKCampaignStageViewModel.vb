''' <summary>
''' Dated stage linked to its campaign through the non-nullable Campaign Guid.
''' </summary>
Public Interface ILKCampaignStageViewModel
    Inherits ILKBaseViewModel
    Property LKCampaignStageModel() As Models.LKCampaignStageModel
    ReadOnly Property CampaignStageDsc() As String
    ReadOnly Property Campaign As Guid
    ReadOnly Property CampaignStageDate As Date
End Interface
