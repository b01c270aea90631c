' Describes one creditor lookup row with a contact's name parts, address and telephone number, all
' serialized as DataMember properties. None has a DisplayName, so bound views show the property
' names.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCreditorLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    ''' <summary>
    ''' Stored separately from the name parts below; nothing here derives one from the others.
    ''' </summary>
    <DataMember()>
    Property [ContactName] As String

    <DataMember()>
    Property [ContactLastName] As String

    <DataMember()>
    Property [ContactFirstName] As String

    <DataMember()>
    Property [ContactTitle] As String

    <DataMember()>
    Property [AddressLine1] As String

    <DataMember()>
    Property [AddressLine2] As String

    <DataMember()>
    Property [Town] As String

    <DataMember()>
    Property [County] As String

    <DataMember()>
    Property [PostCode] As String

    <DataMember()>
    Property [TelNo] As String

#End Region

End Class
