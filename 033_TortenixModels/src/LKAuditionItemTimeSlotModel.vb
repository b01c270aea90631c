' Holds one time slot of an audition item, with its start time, its length and its space counts.
' It exposes the slot key and the archive flag as an ILKRowBaseModel row.
Imports Tortenix.Core

Public Class LKAuditionItemTimeSlotModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property AuditionItemTimeSlot As System.Guid
    Public Property AuditionItem As System.Guid
    Public Property SlotTime As Date
    ''' <summary>
    ''' Byte limits both counts to 0 to 255, and nothing here checks that allocated stays within
    ''' available.
    ''' </summary>
    Public Property AvailableSpaces As Byte
    Public Property AllocatedSpaces As Byte
    Public Property Duration As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionItemTimeSlot
        End Get
    End Property
End Class
