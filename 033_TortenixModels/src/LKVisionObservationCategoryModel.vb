Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationCategory as the data proxy's local table holds it; the field names match
''' syncVisionObservationCategoryModel.
''' </summary>
Public Class LKVisionObservationCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationCategory As Guid

    Public Property VisionObservationCategoryDsc As String

    Public Property VisionObservationCategoryNo As Byte

    Public Property CategoryExplanation As String

    Public Property NoOfQuestions As Byte

    Public Property VisionObservationSection As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationCategory
        End Get
    End Property

End Class
