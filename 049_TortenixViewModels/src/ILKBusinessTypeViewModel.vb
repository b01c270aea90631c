' Declares a view model for a business type, exposing its model and a read-only description.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKBusinessTypeViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKBusinessTypeModel As LKBusinessTypeModel

  ReadOnly Property BusinessTypeDsc As String
#End Region

End Interface
