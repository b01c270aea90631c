' Declares a view model that links a contact to a child contact with a job role, job title,
' persona and primary-contact flag. It is followed by descriptive name, role, persona and tag
' strings.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactAssociationViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactAssociationModel As LKContactAssociationModel

  ReadOnly Property ContactID As Guid
  ReadOnly Property ChildContactID As Guid
  ReadOnly Property JobRole As Guid?
  ReadOnly Property IsPrimaryContact As Boolean
  ReadOnly Property JobTitle As String
  ReadOnly Property Persona As Guid?

  ReadOnly Property ContactName As String
  ReadOnly Property Title As String
  ReadOnly Property FirstName As String
  ReadOnly Property LastName As String
  ReadOnly Property JobRoleDsc As String
  ReadOnly Property PersonaDsc As String
  ReadOnly Property Tags As String

#End Region
End Interface
