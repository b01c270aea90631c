' Describes one activity row for lookup lists as a serializable data contract. It carries the
' activity description, its group key and description, its type code and description, a ledger
' code key and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoActivityLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Activity Description")>
    Public Property ActivityDsc As String

    <DataMember()>
    Public Property ActivityGroup As Guid

    <DataMember()>
    Public Property LedgerCodeID As Guid

    <DataMember()>
    <DisplayName("Activity Group Description")>
    Public Property ActivityGroupDsc As String

    <DataMember()>
    <DisplayName("Activity Type Description")>
    Public Property ActivityTypeDsc As String

    <DataMember()>
    Public Property ActivityType As String

    <DataMember()>
    Public Property Archive As Boolean
End Class
