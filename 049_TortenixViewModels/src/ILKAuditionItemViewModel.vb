' Declares a view model for one item within an audition, placed by Position, with Boolean flags
' for which details the item asks of an applicant.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionItemViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionItemModel As LKAuditionItemModel

  ReadOnly Property AuditionItemDsc As String
  ReadOnly Property Audition As Guid
  ReadOnly Property Position As Integer
  ReadOnly Property AuditionItemInstructions As String
  ReadOnly Property Mandatory As Boolean
  ReadOnly Property RequestGenre As Boolean
  ReadOnly Property RequestSubject As Boolean
  ReadOnly Property RequestSubjectLearningDuration As Boolean
  ReadOnly Property RequestExam As Boolean
  ReadOnly Property RequestLearningAt As Boolean
  ''' <summary>
  ''' Each Mandatory flag sits beside a matching Request flag, but these declarations do not tie
  ''' them together. Consumers deciding what to require should therefore read both flags.
  ''' </summary>
  ReadOnly Property RequestLearningAtMandatory As Boolean
  ReadOnly Property RequestTeacherName As Boolean
  ReadOnly Property RequestTeacherNameMandatory As Boolean
  ReadOnly Property RequestTimeSlot As Boolean

#End Region

End Interface
