' Read-only view that records, for one observation category, how many of its questions were
' answered, as a Byte from 0 to 255, with an optional section response key.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationCategoryResponseViewModel "

Public Interface ILKVisionObservationCategoryResponseViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationCategoryResponseModel As LKVisionObservationCategoryResponseModel

    Overloads ReadOnly Property VisionObservationCategory As System.Guid
    Overloads ReadOnly Property VisionObservationSectionResponse As System.Guid?
    Overloads ReadOnly Property NoOfQuestionsAnswered As Byte

#End Region


End Interface

#End Region
