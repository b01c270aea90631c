' Read-only view of the answer given to one observation question within one category response:
' both keys, the selected answer as a Byte, and free-text notes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
#Region " ILKVisionObservationQuestionResponseViewModel "

Public Interface ILKVisionObservationQuestionResponseViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationQuestionResponseModel As LKVisionObservationQuestionResponseModel

    Overloads ReadOnly Property VisionObservationCategoryResponse As System.Guid
    Overloads ReadOnly Property VisionObservationQuestion As System.Guid
    ''' <summary>
    ''' A Byte can hold values beyond the eight answer slots on
    ''' ILKVisionObservationQuestionViewModel, so this contract does not itself limit the value to 1
    ''' to 8.
    ''' </summary>
    Overloads ReadOnly Property SelectedAnswer As Byte

    Overloads ReadOnly Property Notes As String

#End Region


End Interface

#End Region
