''' <summary>
''' Two rows tied to an audition applicant. One holds the applicant's answers for a single audition
''' item, and the other links the applicant to one audition time slot.
''' </summary>
Public Interface ILKAuditionApplicantItemViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionApplicantItemModel() As Models.LKAuditionApplicantItemModel
    ReadOnly Property AuditionApplicant As Guid
    ReadOnly Property AuditionItem As Guid
    ''' <summary>
    ''' Genre through LearningDuration are nullable keys, and each may be Nothing. ExamYear is a
    ''' plain Integer with no Nothing state, so it defaults to 0.
    ''' </summary>
    ReadOnly Property Genre As Guid?
    ReadOnly Property Subject As Guid?
    ReadOnly Property ExamBoard As Guid?
    ReadOnly Property ExamBoardGrade As Guid?
    ReadOnly Property ExamBoardGradeCurrentEstimate As Guid?
    ReadOnly Property ExamYear As Integer
    ReadOnly Property LearningDuration As Guid?
    ReadOnly Property CurrentlyLearningAt As String
    ReadOnly Property CurrentTeacherName As String
End Interface

Public Interface ILKAuditionApplicantTimeSlotViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionApplicantTimeSlotModel() As Models.LKAuditionApplicantTimeSlotModel
    ReadOnly Property AuditionTimeSlot As Guid
    ReadOnly Property AuditionApplicant As Guid
End Interface
