Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservation as the data proxy's local table holds it; the field names match
''' syncVisionObservationModel.
''' </summary>
Public Class LKVisionObservationModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservation As Guid

    Public Property VisionObservationDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservation
        End Get
    End Property

End Class
