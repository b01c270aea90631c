' Links a CustomerID to a ZendevioID under its own CustomerAssociation key, exposed as a row
' through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKCustomerAssociationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property CustomerAssociation As Guid
    <DataMember()>
    Public Property CustomerID As Guid
    <DataMember()>
    Public Property ZendevioID As Guid
    ''' <summary>
    ''' Unlike the three Guid fields, Archive carries no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Returns CustomerAssociation, not CustomerID or ZendevioID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CustomerAssociation
        End Get
    End Property

End Class
