' Declares a view model for one recipient item of a contact activity: the contact, address,
' substitution values, annotation, copy flags and a nullable viewed date.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactActivityItemViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactActivityItemModel As LKContactActivityItemModel

  ReadOnly Property ContactActivity As Guid
  ReadOnly Property ContactID As Guid
  ReadOnly Property ToAddress As String
  ReadOnly Property SubstitutionValues As String
  ReadOnly Property Annotation As String
  ''' <summary>
  ''' LinkType is an Integer paired with a nullable LinkID, so an item may carry no linked record.
  ''' </summary>
  ReadOnly Property LinkType As Integer
  ReadOnly Property LinkID As Guid?
  ReadOnly Property CCopy As Boolean
  ReadOnly Property BCCopy As Boolean
  ReadOnly Property ViewedDate As Date?
  ReadOnly Property ContactName As String
#End Region

End Interface
