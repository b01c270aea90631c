' Serializable ethnic group lookup row that also implements ISortableLookup, so sorting code reads
' the overridden ID as RecordID, along with the description and position.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoEthnicGroupLookup
    Inherits DataObjectLookupRowBase
    Implements ISortableLookup
    <DataMember> Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID
    <DataMember> <DisplayName("Ethnic Group Description")> Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
    <DataMember> Public Property Position As Short Implements ISortableLookup.Position
    <DataMember> Public Property Archive As Boolean
End Class
