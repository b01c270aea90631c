Imports Tortenix.Xperios.Models
Public Interface ILKUserViewModel
    Inherits ILKBaseViewModel


    Property LKUserModel As LKUserModel

    ReadOnly Property EmailSignature As String
    ReadOnly Property LicenceAllocated As Boolean
    ReadOnly Property Theme As String
    ReadOnly Property WorkEmail As String
    ReadOnly Property Email As String
    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property Mobile1 As String
    ''' <summary>
    ''' Nothing when no ZendevioContactID is set. BlockAllCommunication is non-nullable, so it
    ''' always holds True or False.
    ''' </summary>
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BlockAllCommunication As Boolean

End Interface
