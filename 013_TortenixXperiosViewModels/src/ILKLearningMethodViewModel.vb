Imports Tortenix.Xperios.Models
''' <summary>
''' Interface for the LearningMethod View Model
''' </summary>
Public Interface ILKLearningMethodViewModel
    Inherits ILKBaseViewModel

    Property LKLearningMethodModel As LKLearningMethodModel

    ''' <summary>
    ''' The one column; the model property above is the only setter.
    ''' </summary>
    ReadOnly Property LearningMethodDsc As String

End Interface
