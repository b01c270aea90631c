''' <summary>
''' Join row pairing one audition with one exam board key.
''' </summary>
Public Interface ILKAuditionExamBoardViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionExamBoardModel() As Models.LKAuditionExamBoardModel
    ReadOnly Property Audition As Guid
    ReadOnly Property ExamBoard As Guid
End Interface
