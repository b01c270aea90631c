' Declares a view model for a consent question: its wording, positive and negative answer text,
' extra text, a contact category, a minor-or-adult Byte, a validity in months and a sort order.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKConsentQuestionViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKConsentQuestionModel As LKConsentQuestionModel

  ReadOnly Property ConsentQuestionDsc As String
  ReadOnly Property ConsentQuestionPositive As String
  ReadOnly Property ConsentQuestionNegative As String
  ReadOnly Property ConsentQuestionAdditionalText As String
  ReadOnly Property ContactCategory As Integer
  ReadOnly Property MinorOrAdult As Byte
  ''' <summary>
  ''' ValidMonths is a Byte, so a validity can be at most 255 months.
  ''' </summary>
  ReadOnly Property ValidMonths As Byte
  ReadOnly Property OrderBy As Integer

#End Region
End Interface
