' Holds one leave reason row for lookup lists, with its description and archive flag, serialised
' through the data contract alongside the nullable identifier.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoLeaveReasonLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember(), DisplayName("Leave Reason Descripton")>
    Public Property LeaveReasonDsc As String

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

End Class
