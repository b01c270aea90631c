' Carries the same contact fields as LKContactModel, with the same names and types, but marks each
' one with DataMember. A data-contract serializer can then pick those properties out for transfer.
' The class does not implement ILKRowBaseModel, so it has no ID property, and Archive is an
' ordinary Boolean. Because the names match one for one, values can be copied between the two
' models by property name.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncContactModel
    Inherits BaseModel
    ''' <summary>
    ''' The key appears only under this name here, since no ID alias exists on this class.
    ''' </summary>
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ContactName As String
    <DataMember>
    Public Property Individual As Boolean
    <DataMember>
    Public Property Title As String
    <DataMember>
    Public Property FirstName As String
    <DataMember>
    Public Property MiddleName As String
    <DataMember>
    Public Property LastName As String
    <DataMember>
    Public Property KnownAs As String
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property WorkEmail As String
    <DataMember>
    Public Property WebSiteURL As String
    <DataMember>
    Public Property LandLine1 As String
    <DataMember>
    Public Property LandLine2 As String
    <DataMember>
    Public Property Mobile1 As String
    <DataMember>
    Public Property Mobile2 As String
    <DataMember>
    Public Property AddressLine1 As String
    <DataMember>
    Public Property AddressLine2 As String
    <DataMember>
    Public Property Town As String
    <DataMember>
    Public Property County As String
    <DataMember>
    Public Property PostCode As String
    <DataMember>
    Public Property CountryCode As String
    <DataMember>
    Public Property CreatedDate As Date
    ''' <summary>
    ''' Each nullable date keeps its null state, so an unset date stays distinct from any actual
    ''' date.
    ''' </summary>
    <DataMember>
    Public Property ActiveToDate As System.Nullable(Of Date)
    <DataMember>
    Public Property ContactCategory As Integer
    <DataMember>
    Public Property Notes As String
    <DataMember>
    Public Property ZendevioContactID As System.Nullable(Of Guid)
    <DataMember>
    Public Property BusinessType As System.Nullable(Of Guid)
    ''' <summary>
    ''' Single precision, as in LKContactModel, so coordinates keep about seven significant digits.
    ''' </summary>
    <DataMember>
    Public Property Longitude As Single
    <DataMember>
    Public Property Latitude As Single
    <DataMember>
    Public Property BlockAllCommunication As Boolean
    <DataMember>
    Public Property Tags As String
    ''' <summary>
    ''' A plain property rather than an interface member, yet it carries the same value as
    ''' LKContactModel.Archive.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean
 
    <DataMember>
    Public Property ArchivedDate As System.Nullable(Of Date)
 
    <DataMember>
    Public Property AnonymisedDate As System.Nullable(Of Date)
End Class
