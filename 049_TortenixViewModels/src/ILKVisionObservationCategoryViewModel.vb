' Read-only view of one observation category in a section: description, Byte number, explanation
' text and a Byte question count, so both number and count are limited to 0 to 255.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationCategoryViewModel "

Public Interface ILKVisionObservationCategoryViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationCategoryModel As LKVisionObservationCategoryModel

    Overloads ReadOnly Property VisionObservationCategoryDsc As String
    Overloads ReadOnly Property VisionObservationCategoryNo As Byte
    Overloads ReadOnly Property CategoryExplanation As String
    Overloads ReadOnly Property NoOfQuestions As Byte
    Overloads ReadOnly Property VisionObservationSection As System.Guid

#End Region


End Interface

#End Region
