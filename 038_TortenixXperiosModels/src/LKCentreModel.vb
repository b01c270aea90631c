' Holds one centre's contact and address details as a data-contract model. ID returns CentreID so
' the class can be handled through ILKRowBaseModel alongside the other models that implement it.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class LKCentreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Properties "

    <DataMember()> Public Property CentreID() As Guid

    <DataMember()> Public Property ContactName As String
    ''' <summary>
    ''' Area and Manager are nullable Guids, so either can be Nothing where CentreID cannot;
    ''' CentreID is Guid.Empty until it is assigned.
    ''' </summary>
    <DataMember()> Public Property Area As Guid?
    <DataMember()> Public Property Manager As Guid?

    <DataMember()> Public Property Email As String
    <DataMember()> Public Property WorkEmail As String
    <DataMember()> Public Property Mobile1 As String
    <DataMember()> Public Property AddressLine1 As String
    <DataMember()> Public Property AddressLine2 As String
    <DataMember()> Public Property Town As String
    <DataMember()> Public Property County As String
    <DataMember()> Public Property PostCode As String

    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the CentreID
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CentreID
        End Get
    End Property

#End Region

End Class
