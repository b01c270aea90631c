' Represents one time slot of an audition, tied to it by the Audition Guid, with a start time, a
' duration and space counts; ID returns the AuditionTimeSlot key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKAuditionTimeSlotModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property AuditionTimeSlot As Guid
    <DataMember()>
    Public Property Audition As Guid
    <DataMember()>
    Public Property SlotTime As DateTime
    ''' <summary>
    ''' Byte caps both space counts at 255, and nothing here stops AllocatedSpaces from being larger
    ''' than AvailableSpaces.
    ''' </summary>
    <DataMember()>
    Public Property AvailableSpaces As Byte
    <DataMember()>
    Public Property AllocatedSpaces As Byte
    <DataMember()>
    Public Property Duration As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionTimeSlot
        End Get
    End Property
End Class
