' Declares a view model for one stage of a campaign, with a description, a required campaign key
' and a stage date.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCampaignStageViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCampaignStageModel As LKCampaignStageModel

  ReadOnly Property CampaignStageDsc As String
  ReadOnly Property Campaign As Guid
  ReadOnly Property CampaignStageDate As Date

#End Region
End Interface
