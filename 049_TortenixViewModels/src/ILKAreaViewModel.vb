' Declares a view model for an area, exposing its model and a read-only description.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAreaViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAreaModel As LKAreaModel

  ReadOnly Property AreaDsc As String
#End Region

End Interface
