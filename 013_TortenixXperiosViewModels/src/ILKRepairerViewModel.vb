' Declares a read-only view of a repairer over an LKRepairerModel, exposing its names, contact
' details, address and a communication block flag.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRepairerViewModel
    Inherits ILKBaseViewModel

    Property LKRepairerModel As LKRepairerModel

    ''' <summary>
    ''' ContactName sits beside FirstName, LastName and the Individual flag, and the interface does
    ''' not say which of them applies to a given repairer.
    ''' </summary>
    ReadOnly Property ContactName As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property Individual As Boolean
    ReadOnly Property Email As String
    ReadOnly Property Mobile1 As String
    ''' <summary>
    ''' ZendevioContactID is nullable, so a repairer can exist without one.
    ''' </summary>
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ''' <summary>
    ''' Non-nullable, so it always reads True or False.
    ''' </summary>
    ReadOnly Property BlockAllCommunication As Boolean

End Interface
