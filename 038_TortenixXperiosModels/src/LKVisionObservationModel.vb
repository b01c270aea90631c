' Holds one vision observation row with only a key and a description, and exposes it through
' ILKRowBaseModel with ID read from VisionObservation and Archive kept as a plain flag.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVisionObservationModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VisionObservation As Guid

  <DataMember()> Public Property VisionObservationDsc As String


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VisionObservation
    End Get
  End Property

End Class
