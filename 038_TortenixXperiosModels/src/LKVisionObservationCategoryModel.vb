' Holds two row models: an observation category within a section, with its number, explanation and
' question count, and a response to one category that records how many of its questions were
' answered. Each model exposes ILKRowBaseModel with ID read from its own key property.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVisionObservationCategoryModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VisionObservationCategory As Guid

  <DataMember()> Public Property VisionObservationCategoryDsc As String

  <DataMember()> Public Property VisionObservationCategoryNo As Byte

  <DataMember()> Public Property CategoryExplanation As String

  ''' <summary>
  ''' As a Byte this count is limited to 0–255, and NoOfQuestionsAnswered in the response model has
  ''' the same range, so the two can be compared directly.
  ''' </summary>
  <DataMember()> Public Property NoOfQuestions As Byte

  <DataMember()> Public Property VisionObservationSection As Guid


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VisionObservationCategory
    End Get
  End Property

End Class

Public Class LKVisionObservationCategoryResponseModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VisionObservationCategoryResponse As Guid

  <DataMember()> Public Property VisionObservationCategory As Guid

  ''' <summary>
  ''' Nullable, so a category response can exist without a section response.
  ''' </summary>
  <DataMember()> Public Property VisionObservationSectionResponse As Guid?

  <DataMember()> Public Property NoOfQuestionsAnswered As Byte

  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VisionObservationCategoryResponse
    End Get
  End Property

End Class
