''' <summary>
''' Lookup row for a booker, with name, address and contact details. ZendevioContactID is nullable
''' and may be absent.
''' </summary>
Public Interface ILKBookerViewModel
    Inherits ILKBaseViewModel

    Property LKBookerModel() As Models.LKBookerModel
    ReadOnly Property ContactName As String
    ReadOnly Property Individual As Boolean
    ReadOnly Property ContactCategory() As Integer

    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String

    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String

    ReadOnly Property Email As String
    ReadOnly Property Mobile1 As String
    ReadOnly Property LandLine1 As String

    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BlockAllCommunication As Boolean
End Interface
