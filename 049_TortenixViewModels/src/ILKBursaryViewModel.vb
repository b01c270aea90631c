' Declares a view model for a bursary, exposing its model and a read-only description.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKBursaryViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKBursaryModel As LKBursaryModel

  ReadOnly Property BursaryDsc As String
#End Region

End Interface
