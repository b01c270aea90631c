Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationSection as the data proxy's local table holds it; the field names match
''' syncVisionObservationSectionModel.
''' </summary>
Public Class LKVisionObservationSectionModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationSection As Guid

    Public Property VisionObservationSectionDsc As String

    Public Property VisionObservationSectionNo As Byte

    Public Property VisionObservation As Guid

    Public Property SectionExplanation As String

    Public Property ColourHex As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationSection
        End Get
    End Property

End Class
