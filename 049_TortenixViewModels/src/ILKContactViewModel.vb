' Declares a view model for a contact, all read-only beside the settable model. It carries an
' Individual flag, names, emails, phones, address, category, notes, business type, location and
' lifecycle dates.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels


Public Interface ILKContactViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactModel As LKContactModel

  ReadOnly Property ContactName As String
  ReadOnly Property Individual As Boolean
  ReadOnly Property Title As String
  ReadOnly Property FirstName As String
  ReadOnly Property MiddleName As String
  ReadOnly Property LastName As String
  ReadOnly Property KnownAs As String
  ReadOnly Property Email As String
  ReadOnly Property WorkEmail As String
  ReadOnly Property WebSiteURL As String
  ReadOnly Property LandLine1 As String
  ReadOnly Property LandLine2 As String
  ReadOnly Property Mobile1 As String
  ReadOnly Property Mobile2 As String
  ReadOnly Property AddressLine1 As String
  ReadOnly Property AddressLine2 As String
  ReadOnly Property Town As String
  ReadOnly Property County As String
  ReadOnly Property PostCode As String
  ReadOnly Property CountryCode As String

  ReadOnly Property CreatedDate As Date
  ''' <summary>
  ''' CreatedDate is a required Date, while ActiveToDate, ArchivedDate and AnonymisedDate are
  ''' nullable, so only creation is guaranteed to have a date.
  ''' </summary>
  ReadOnly Property ActiveToDate As Date?
  ReadOnly Property ContactCategory As Integer
  ReadOnly Property Notes As String
  ReadOnly Property ZendevioContactID As Guid?
  ReadOnly Property BusinessType As Guid?
  ''' <summary>
  ''' Longitude and Latitude are Single, which holds about seven significant digits. A value such as
  ''' 123.4567 keeps about four decimal places, while one near 1.5 keeps about six.
  ''' </summary>
  ReadOnly Property Longitude As Single
  ReadOnly Property Latitude As Single
  ReadOnly Property BlockAllCommunication As Boolean
  ReadOnly Property Tags As String
  ReadOnly Property ArchivedDate As Date?
  ReadOnly Property AnonymisedDate As Date?
#End Region

End Interface
