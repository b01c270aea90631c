' Declares a view model that pairs an audition with a subject through two required Guid keys.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionSubjectViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionSubjectModel As LKAuditionSubjectModel

  ReadOnly Property Audition As Guid
  ReadOnly Property Subject As Guid

#End Region
End Interface
