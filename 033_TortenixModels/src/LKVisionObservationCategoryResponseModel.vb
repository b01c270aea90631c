Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationCategoryResponse as the data proxy's local table holds it; the field names match
''' syncVisionObservationCategoryResponseModel.
''' </summary>
Public Class LKVisionObservationCategoryResponseModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationCategoryResponse As Guid

    Public Property VisionObservationCategory As Guid

    Public Property VisionObservationSectionResponse As Guid?

    Public Property NoOfQuestionsAnswered As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationCategoryResponse
        End Get
    End Property

End Class
