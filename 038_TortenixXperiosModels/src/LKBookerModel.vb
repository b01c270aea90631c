' Stores one booker's contact record: name parts, postal address, email and phone numbers, a
' category number, an Individual flag and a BlockAllCommunication flag. The read-only ID returns
' the Booker key, and Archive completes the ILKRowBaseModel contract, so shared row-handling code
' can treat bookers like the other lookup models.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKBookerModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property Booker As Guid
    <DataMember()>
    Public Property ContactName As String
    <DataMember()>
    Public Property Individual As Boolean
    <DataMember()>
    Public Property ContactCategory As Integer
    <DataMember()>
    Public Property Title As String
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    <DataMember()>
    Public Property AddressLine1 As String
    <DataMember()>
    Public Property AddressLine2 As String
    <DataMember()>
    Public Property Town As String
    <DataMember()>
    Public Property County As String
    <DataMember()>
    Public Property PostCode As String
    <DataMember()>
    Public Property Email As String
    <DataMember()>
    Public Property Mobile1 As String
    <DataMember()>
    Public Property LandLine1 As String
    ''' <summary>
    ''' Nullable, so a booker can exist without this ID set.
    ''' </summary>
    <DataMember()>
    Public Property ZendevioContactID As Guid?
    <DataMember()>
    Public Property BlockAllCommunication As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Booker
        End Get
    End Property
End Class
