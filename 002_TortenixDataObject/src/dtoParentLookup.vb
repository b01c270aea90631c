' Holds one parent row for a lookup list: a nullable ID, a title and name, a postal address, two
' phone numbers and a ParentName. Only members marked DataMember go into the data contract, and
' DisplayName gives each captioned property its label.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoParentLookup
    Inherits DataObjectLookupRowBase

    ''' <summary>
    ''' ID overrides the base row's nullable Guid key, so Nothing is a valid value, and its own
    ''' DataMember attribute puts it in this class's contract.
    ''' </summary>
    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property Title As String

    <DataMember>
    <DisplayName("First Name")>
    Public Property FirstName As String

    <DataMember>
    <DisplayName("Last Name")>
    Public Property LastName As String

    <DataMember>
    <DisplayName("Address Line 1")>
    Public Property AddressLine1 As String

    <DataMember>
    <DisplayName("Address Line 2")>
    Public Property AddressLine2 As String

    <DataMember>
    <DisplayName("Town")>
    Public Property Town As String

    <DataMember>
    <DisplayName("County")>
    Public Property County As String

    <DataMember>
    <DisplayName("Post Code")>
    Public Property PostCode As String

    <DataMember>
    <DisplayName("Landline Number")>
    Public Property LandLine1 As String

    <DataMember>
    <DisplayName("Mobile Phone Number")>
    Public Property Mobile1 As String

    ''' <summary>
    ''' ParentName is a separate stored value; nothing here builds it from FirstName and LastName.
    ''' </summary>
    <DataMember>
    <DisplayName("Parent Name")>
    Public Property ParentName As String

End Class
