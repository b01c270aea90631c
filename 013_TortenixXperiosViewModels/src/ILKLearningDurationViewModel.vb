Imports Tortenix.Xperios.Models
''' <summary>
''' Interface for the LearningDuration View Model
''' </summary>
Public Interface ILKLearningDurationViewModel
    Inherits ILKBaseViewModel

    Property LKLearningDurationModel As LKLearningDurationModel

    ReadOnly Property LearningDurationDsc As String

    ''' <summary>
    ''' Integer position beside the description; this contract sets no range for it.
    ''' </summary>
    ReadOnly Property Position As Integer

End Interface
