' Read-only view of an observation that exposes only its description; the model is the only
' settable member.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationViewModel "

Public Interface ILKVisionObservationViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationModel As LKVisionObservationModel

    Overloads ReadOnly Property VisionObservationDsc As String

#End Region


End Interface

#End Region
