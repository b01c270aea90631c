' Declares a view model for the charge of an activity rate in one academic year; the model is its
' only settable member.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKActivityRateChargeViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKActivityRateChargeModel As LKActivityRateChargeModel

  ReadOnly Property ActivityRate As Guid
  ReadOnly Property AcademicYear As Guid
  ReadOnly Property Charge As Decimal
#End Region
End Interface
