' Declares a view model for an activity rate: the model is settable, and its description, type and
' charge basis are read-only strings.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKActivityRateViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKActivityRateModel As LKActivityRateModel

  ReadOnly Property ActivityRateDsc As String
  ReadOnly Property ActivityRateType As String
  ReadOnly Property ActivityRateChargeBasis As String


#End Region
End Interface
