' Declares a view model for a centre with contact, address and email strings. Area and Manager are
' nullable Guids, so a centre can exist without either.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCentreViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCentreModel As LKCentreModel

  ReadOnly Property ContactName As String
  ReadOnly Property Area As Guid?
  ReadOnly Property Manager As Guid?
  ReadOnly Property FinancialCode As String
  ReadOnly Property Email As String
  ReadOnly Property WorkEmail As String
  ReadOnly Property Mobile1 As String
  ReadOnly Property AddressLine1 As String
  ReadOnly Property AddressLine2 As String
  ReadOnly Property Town As String
  ReadOnly Property County As String
  ReadOnly Property PostCode As String
#End Region

End Interface
