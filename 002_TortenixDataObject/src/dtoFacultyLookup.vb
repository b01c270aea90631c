' Serializable faculty lookup row with an ID, a description captioned through DisplayName, and an
' archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoFacultyLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Faculty Description")> Public Property FacultyDsc As String
    <DataMember> Public Property Archive As Boolean
End Class
