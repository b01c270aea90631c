' Declares a view model for one item in an audition application. The applicant and item keys are
' required Guids, while the genre, subject, exam and learning-duration links are nullable.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionApplicantItemViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionApplicantItemModel As LKAuditionApplicantItemModel

  ReadOnly Property AuditionApplicant As Guid
  ReadOnly Property AuditionItem As Guid
  ReadOnly Property Genre As Guid?
  ReadOnly Property Subject As Guid?
  ReadOnly Property ExamBoard As Guid?
  ReadOnly Property ExamBoardGrade As Guid?
  ReadOnly Property ExamBoardGradeCurrentEstimate As Guid?
  ''' <summary>
  ''' ExamYear is a plain Integer rather than nullable, so an absent exam year must be held as some
  ''' ordinary number; the interface does not fix which number.
  ''' </summary>
  ReadOnly Property ExamYear As Integer
  ReadOnly Property LearningDuration As Guid?
  ReadOnly Property CurrentlyLearningAt As String
  ReadOnly Property CurrentTeacherName As String
#End Region

End Interface
