Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamBoard interface for the associated view model.
''' </summary>
Public Interface ILKExamBoardViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamBoardModel As LKExamBoardModel

	''' <summary>
	''' Gets the ExamBoardName value
	''' </summary>
	ReadOnly Property ExamBoardName As String

End Interface
