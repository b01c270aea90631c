''' <summary>
''' Audition time slot with a start time and duration. AvailableSpaces and AllocatedSpaces are
''' Bytes, so each is capped at 255.
''' </summary>
Public Interface ILKAuditionTimeSlotViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionTimeSlotModel() As Models.LKAuditionTimeSlotModel
    ReadOnly Property Audition As Guid
    ReadOnly Property SlotTime As Date
    ReadOnly Property AvailableSpaces As Byte
    ReadOnly Property AllocatedSpaces As Byte
    ReadOnly Property Duration As Integer
End Interface
