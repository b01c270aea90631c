' Declares a view model for a campaign, exposing its model and a read-only description.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCampaignViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCampaignModel As LKCampaignModel

  ReadOnly Property CampaignDsc As String

#End Region
End Interface
