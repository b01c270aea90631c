''' <summary>
''' Lookup row carrying only the CampaignDsc string beside its model.
''' </summary>
Public Interface ILKCampaignViewModel
    Inherits ILKBaseViewModel
    Property LKCampaignModel() As Models.LKCampaignModel
    ReadOnly Property CampaignDsc() As String
End Interface
