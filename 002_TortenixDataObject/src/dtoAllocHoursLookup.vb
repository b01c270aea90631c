' Holds one allocated-hours plan row for lookup lists as a serializable data contract, with a
' nullable key, a description and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoAllocHoursLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Allocated Hours Plan Description")>
    Public Property AllocHoursPlanDsc As String
    <DataMember()>
    Public Property Archive As Boolean

End Class
