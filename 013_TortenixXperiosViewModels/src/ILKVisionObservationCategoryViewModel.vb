' View-model contract over a settable LKVisionObservationCategoryModel, exposing a category's
' description, Byte number, explanation, Byte question count and section Guid.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationCategoryViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationCategoryModel As LKVisionObservationCategoryModel

    ReadOnly Property VisionObservationCategoryDsc As String
    ReadOnly Property VisionObservationCategoryNo As Byte
    ReadOnly Property CategoryExplanation As String
    ReadOnly Property NoOfQuestions As Byte
    ReadOnly Property VisionObservationSection As Guid

End Interface
