' Declares a view model that links an applicant's audition item to an audition item time slot
' through two required Guid keys.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionApplicantItemTimeSlotViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionApplicantItemTimeSlotModel As LKAuditionApplicantItemTimeSlotModel

  ReadOnly Property AuditionItemTimeSlot As Guid
  ReadOnly Property AuditionApplicantItem As Guid

#End Region
End Interface
