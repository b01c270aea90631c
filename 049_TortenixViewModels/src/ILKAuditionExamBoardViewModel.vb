' Declares a view model that pairs an audition with an exam board through two required Guid keys.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionExamBoardViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionExamBoardModel As LKAuditionExamBoardModel

  ReadOnly Property Audition As Guid
  ReadOnly Property ExamBoard As Guid

#End Region
End Interface
