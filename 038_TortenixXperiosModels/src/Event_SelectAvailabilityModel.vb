' Holds an event's capacity figures as a ListBaseModel; Capacity, Threshold and OverCapacityOption
' default to zero, while the two delegate counts default to Nothing.
Imports System.Runtime.Serialization

Public Class Event_SelectAvailabilityModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property [EventID] As System.Guid = System.Guid.NewGuid
    <DataMember>
    Public Property [Capacity] As Integer = 0
    <DataMember>
    Public Property [Threshold] As Integer = 0
    <DataMember>
    Public Property [OverCapacityOption] As Byte = 0
    <DataMember>
    Public Property [ActiveDelegateCount] As Integer? = Nothing
    <DataMember>
    Public Property [WaitingDelegateCount] As Integer? = Nothing


End Class
