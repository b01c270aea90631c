' Declares a view model for one time slot of an audition item. AvailableSpaces and AllocatedSpaces
' are Bytes, so each holds 0 to 255. Duration is an Integer whose unit the interface does not
' state.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionItemTimeSlotViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionItemTimeSlotModel As LKAuditionItemTimeSlotModel

  ReadOnly Property AuditionItem As Guid
  ReadOnly Property SlotTime As Date
  ReadOnly Property AvailableSpaces As Byte
  ReadOnly Property AllocatedSpaces As Byte
  ReadOnly Property Duration As Integer

#End Region
End Interface
