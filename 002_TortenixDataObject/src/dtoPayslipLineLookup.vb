' Holds one payslip-line lookup row: a nullable ID, a title, a name and a postal address, with no
' phone fields, all of them data members.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoPayslipLineLookup
    Inherits DataObjectLookupRowBase


    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property Title As String

    ''' <summary>
    ''' LastName is declared before FirstName here. With no Order set, DataContractSerializer writes
    ''' members alphabetically, so declaration order does not change the serialized layout.
    ''' </summary>
    <DataMember>
    <DisplayName("Last Name")>
    Public Property LastName As String

    <DataMember>
    <DisplayName("First Name")>
    Public Property FirstName As String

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

End Class
