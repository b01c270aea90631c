' Declares a view model for a contact's answer to a consent question. ConsentDate is nullable, so
' a record may hold no date.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactConsentViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactConsentModel As LKContactConsentModel

  ReadOnly Property ContactID As Guid
  ReadOnly Property ConsentQuestion As Guid
  ReadOnly Property ConsentDate As Date?
  ReadOnly Property ConsentGiven As Boolean
#End Region
End Interface
