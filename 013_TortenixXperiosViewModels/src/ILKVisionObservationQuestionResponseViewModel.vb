' View-model contract over a settable LKVisionObservationQuestionResponseModel, holding the chosen
' answer as a Byte along with notes, the category response and the question.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationQuestionResponseViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationQuestionResponseModel As LKVisionObservationQuestionResponseModel

    ReadOnly Property VisionObservationCategoryResponse As Guid
    ReadOnly Property VisionObservationQuestion As Guid
    ReadOnly Property SelectedAnswer As Byte
    ReadOnly Property Notes As String

End Interface
