' Declares a repairer view-model: a settable LKRepairerModel with read-only contact, address and
' communication members, where ContactName sits beside separate FirstName and LastName and
' Individual is a Boolean flag. Only the model has a setter.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Public Interface ILKRepairerViewModel
    Inherits ILKBaseViewModel

    Property LKRepairerModel As LKRepairerModel
    ReadOnly Property ContactName As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property Individual As Boolean
    ReadOnly Property Email As String
    ReadOnly Property Mobile1 As String
    ''' <summary>
    ''' ZendevioContactID is nullable and may be Nothing.
    ''' </summary>
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property BlockAllCommunication As Boolean
End Interface
