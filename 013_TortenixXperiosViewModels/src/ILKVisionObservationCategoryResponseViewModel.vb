' View-model contract over a settable LKVisionObservationCategoryResponseModel. The section
' response link is nullable, and the answered count is a Byte from 0 to 255.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationCategoryResponseViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationCategoryResponseModel As LKVisionObservationCategoryResponseModel

    ReadOnly Property VisionObservationCategory As Guid
    ReadOnly Property VisionObservationSectionResponse As Guid?
    ReadOnly Property NoOfQuestionsAnswered As Byte

End Interface
