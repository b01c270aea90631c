' View-model contract over a settable LKVisionObservationModel, exposing only its description.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationModel As LKVisionObservationModel

    ReadOnly Property VisionObservationDsc As String

End Interface
