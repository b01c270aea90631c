' Declares a view model for an activity; its group and default subject are nullable Guids, so
' either may be unset.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKActivityViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKActivityModel As LKActivityModel

  ReadOnly Property ActivityDsc As String
  ReadOnly Property ActivityGroup As Guid?
  ReadOnly Property DefaultSubject As Guid?
#End Region

End Interface
