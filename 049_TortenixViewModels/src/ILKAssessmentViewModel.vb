' Declares a view model for an assessment, with the model settable and its code, position and
' integer values read-only to consumers.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAssessmentViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAssessmentModel As LKAssessmentModel

  ReadOnly Property AssessmentCode As String
  ReadOnly Property Position As Integer
  ReadOnly Property AssessmentValue As Integer
  ReadOnly Property NQEQUIV As Integer

#End Region

End Interface
