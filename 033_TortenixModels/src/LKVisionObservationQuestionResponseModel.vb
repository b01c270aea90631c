Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationQuestionResponse as the data proxy's local table holds it; the field names match
''' syncVisionObservationQuestionResponseModel.
''' </summary>
Public Class LKVisionObservationQuestionResponseModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationQuestionResponse As Guid

    Public Property VisionObservationCategoryResponse As Guid

    Public Property VisionObservationQuestion As Guid

    Public Property SelectedAnswer As Byte

    Public Property Notes As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationQuestionResponse
        End Get
    End Property

End Class
