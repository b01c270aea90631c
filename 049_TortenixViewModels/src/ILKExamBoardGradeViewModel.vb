Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamBoardGrade interface for the associated view model.
''' </summary>
Public Interface ILKExamBoardGradeViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamBoardGradeModel As LKExamBoardGradeModel

	''' <summary>
	''' Gets the ExamBoardGradeDsc value
	''' </summary>
	ReadOnly Property ExamBoardGradeDsc As String

	''' <summary>
	''' Gets the ExamBoard value
	''' </summary>
	ReadOnly Property ExamBoard As Guid

End Interface
