' Declares a view model for an activity section, with a settable model and a read-only
' description, narrative and image-present flag.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKActivitySectionViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKActivitySectionModel As LKActivitySectionModel

  ReadOnly Property ActivitySectionDsc As String
  ReadOnly Property ActivitySectionNarrative As String
  ReadOnly Property ImageExists As Boolean
#End Region

End Interface
