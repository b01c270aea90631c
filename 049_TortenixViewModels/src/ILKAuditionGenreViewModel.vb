' Declares a view model that pairs an audition with a genre through two required Guid keys.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionGenreViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionGenreModel As LKAuditionGenreModel

  ReadOnly Property Audition As Guid
  ReadOnly Property Genre As Guid

#End Region
End Interface
