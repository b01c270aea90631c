Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationSectionResponse as the data proxy's local table holds it; the field names match
''' syncVisionObservationSectionResponseModel.
''' </summary>
Public Class LKVisionObservationSectionResponseModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationSectionResponse As Guid

    Public Property VisionAssignmentItem As Guid

    Public Property VisionObservationSection As Guid

    Public Property Target As String

    Public Property CPD As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationSectionResponse
        End Get
    End Property

End Class
