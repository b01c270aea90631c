Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamBoardCentre interface for the associated view model.
''' </summary>
Public Interface ILKExamBoardCentreViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamBoardCentreModel As LKExamBoardCentreModel

	''' <summary>
	''' Gets the ExamBoardCentreDsc value
	''' </summary>
	ReadOnly Property ExamBoardCentreDsc As String

	''' <summary>
	''' Gets the ExamBoard value
	''' </summary>
	ReadOnly Property ExamBoard As Guid

End Interface
