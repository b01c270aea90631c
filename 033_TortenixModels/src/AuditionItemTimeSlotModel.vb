' One time slot under an audition item, holding its own key, the parent item's key, a start time,
' available and allocated space counts stored as Byte (0 to 255) and an integer duration.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class AuditionItemTimeSlotModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties of AuditionItemTimeSlotModel "

    <DataMember()> Public Property AuditionItemTimeSlot As Guid

    <DataMember()> Public Property AuditionItem As Guid

    <DataMember()> Public Property SlotTime As Date

    <DataMember()> Public Property AvailableSpaces As Byte

    <DataMember()> Public Property AllocatedSpaces As Byte

    <DataMember()> Public Property Duration As Integer

#End Region
#Region " Constructor for AuditionItemTimeSlotModel "

    Public Sub New()
        AuditionItemTimeSlot = Guid.NewGuid()
        AuditionItem = Guid.Empty
        ' Defaults to the local clock at construction rather than an empty date.
        SlotTime = DateTime.Now
        AvailableSpaces = 0
        AllocatedSpaces = 0
        Duration = 0
    End Sub

#End Region

End Class
