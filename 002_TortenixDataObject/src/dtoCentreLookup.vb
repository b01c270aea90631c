' Describes one centre lookup row with address, telephone and area and department descriptions,
' serialized through its DataMember properties. The DisplayName attributes supply the captions
' that a bound grid or property view shows.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCentreLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Overrides the base ID and is marked DataMember again so it is part of this contract; Nothing
    ''' means no key is set.
    ''' </summary>
    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Centre Name")>
    Property [Name] As String

    <DataMember()>
    <DisplayName("Address Line 1")>
    Property [AddressLine1] As String

    <DataMember()>
    <DisplayName("Address Line 2")>
    Property [AddressLine2] As String

    <DataMember()>
    <DisplayName("Town")>
    Property [Town] As String

    <DataMember()>
    <DisplayName("County")>
    Property [County] As String

    <DataMember()>
    <DisplayName("Post Code")>
    Property [PostCode] As String

    <DataMember()>
    <DisplayName("Telephone Number")>
    Property [TelNo] As String

    <DataMember()>
    <DisplayName("Area Description")>
    Property [AreaDsc] As String

    <DataMember()>
    <DisplayName("Department Description")>
    Property [DepartmentDsc] As String

    ''' <summary>
    ''' Has no DisplayName, so bound views fall back to the property name.
    ''' </summary>
    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
