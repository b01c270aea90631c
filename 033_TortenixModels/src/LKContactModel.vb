' Holds one contact's name, communication, address, location, category and lifecycle dates as
' plain settable properties. Through ILKRowBaseModel it exposes only an ID and an Archive flag.
' Code that works against that interface reaches the contact's key through ID rather than
' ContactID.
Imports Tortenix.Core

Public Class LKContactModel
    Inherits BaseModel
    Implements ILKRowBaseModel
    Public Property ContactID As Guid
    Public Property ContactName As String
    Public Property Individual As Boolean
    Public Property Title As String
    Public Property FirstName As String
    Public Property MiddleName As String
    Public Property LastName As String
    Public Property KnownAs As String
    Public Property Email As String
    Public Property WorkEmail As String

    Public Property WebSiteURL As String
    Public Property LandLine1 As String
    Public Property LandLine2 As String
    Public Property Mobile1 As String
    Public Property Mobile2 As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property CountryCode As String
    Public Property CreatedDate As Date
    ''' <summary>
    ''' Nullable, so an unset end date stays distinct from any real date; the same holds for
    ''' ArchivedDate and AnonymisedDate.
    ''' </summary>
    Public Property ActiveToDate As System.Nullable(Of Date)
    Public Property ContactCategory As Integer
    Public Property Notes As String
    Public Property ZendevioContactID As System.Nullable(Of Guid)
    Public Property BusinessType As Nullable(Of Guid)
    ''' <summary>
    ''' Longitude and Latitude are Single, which keeps about seven significant digits.
    ''' </summary>
    Public Property Longitude As Single
    Public Property Latitude As Single
    Public Property BlockAllCommunication As Boolean
    Public Property Tags As String

    Public Property ArchivedDate As System.Nullable(Of Date)
    Public Property AnonymisedDate As System.Nullable(Of Date)
    ''' <summary>
    ''' Declared here so ILKRowBaseModel callers can read and set the flag without knowing the
    ''' concrete type.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only, with no backing field of its own: it always returns the current ContactID, so
    ''' setting ContactID changes the ID seen through the interface.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactID
        End Get
    End Property

End Class
