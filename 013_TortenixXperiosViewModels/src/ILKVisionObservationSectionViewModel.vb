' View-model contract over a settable LKVisionObservationSectionModel, exposing a section's
' description, Byte number, observation Guid, explanation and a colour held as a hex string.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationSectionViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationSectionModel As LKVisionObservationSectionModel

    ReadOnly Property VisionObservationSectionDsc As String
    ReadOnly Property VisionObservationSectionNo As Byte
    ReadOnly Property VisionObservation As Guid
    ReadOnly Property SectionExplanation As String
    ReadOnly Property ColourHex As String

End Interface
