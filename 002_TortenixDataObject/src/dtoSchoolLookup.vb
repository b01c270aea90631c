' Holds one school row as a lookup record on DataObjectLookupRowBase, carrying name, address,
' contact, type, area and department descriptions plus reference codes. Every property is a
' DataMember, so a DataContractSerializer writes all of them, and DisplayName gives each one a
' caption for component-metadata readers such as bound grids.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoSchoolLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base ID as a nullable Guid, so a row can be held without a key.
    ''' </summary>
    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("School Name")>
    Public Property Name As String
    <DataMember, DisplayName("Address Line 1")>
    Public Property AddressLine1 As String
    <DataMember, DisplayName("Address Line 2")>
    Public Property AddressLine2 As String
    <DataMember, DisplayName("Town")>
    Public Property Town As String
    <DataMember, DisplayName("County")>
    Public Property County As String
    <DataMember, DisplayName("Post Code")>
    Public Property PostCode As String
    <DataMember, DisplayName("Telephone Number")>
    Public Property TelNo As String
    ''' <summary>
    ''' Type, area and department are held as description strings rather than Guid keys.
    ''' </summary>
    <DataMember, DisplayName("School Type Description")>
    Public Property SchoolTypeDsc As String
    <DataMember, DisplayName("Area Descripton")>
    Public Property AreaDsc As String
    <DataMember, DisplayName("Department Description")>
    Public Property DepartmentDsc As String
    <DataMember, DisplayName("Email")>
    Public Property Email As String
    <DataMember, DisplayName("Financial Code")>
    Public Property FinancialCode As String
    <DataMember, DisplayName("DFE Number")>
    Public Property DFENumber As String
    <DataMember>
    Public Property Archive As Boolean

End Class
