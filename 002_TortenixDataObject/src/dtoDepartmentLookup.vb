' Serializable department lookup row with an ID, a description captioned "Department" through
' DisplayName, and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDepartmentLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Department")> Public Property DepartmentDsc As String
    <DataMember> Public Property Archive As Boolean
End Class
