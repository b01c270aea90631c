' Carries the time slot fields as DataMember-tagged properties for serialization. Unlike
' LKAuditionItemTimeSlotModel, it has no Archive or ID member.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncAuditionItemTimeSlotModel
    Inherits BaseModel

    <DataMember()> _
    Public Property AuditionItemTimeSlot As System.Guid
    <DataMember()> _
    Public Property AuditionItem As System.Guid
    <DataMember()> _
    Public Property SlotTime As Date
    ''' <summary>
    ''' Stays a Byte, matching the row model, so values above 255 cannot be carried.
    ''' </summary>
    <DataMember()> _
    Public Property AvailableSpaces As Byte
    <DataMember()> _
    Public Property AllocatedSpaces As Byte
    <DataMember()> _
    Public Property Duration As Integer

End Class
