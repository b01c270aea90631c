' Read-only view of one section of an observation: description, Byte number, observation key,
' explanation, and a colour held as a hex string whose format the contract does not check.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationSectionViewModel "

Public Interface ILKVisionObservationSectionViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationSectionModel As LKVisionObservationSectionModel

    Overloads ReadOnly Property VisionObservationSectionDsc As String
    Overloads ReadOnly Property VisionObservationSectionNo As Byte
    Overloads ReadOnly Property VisionObservation As System.Guid
    Overloads ReadOnly Property SectionExplanation As String
    Overloads ReadOnly Property ColourHex As String

#End Region


End Interface

#End Region
