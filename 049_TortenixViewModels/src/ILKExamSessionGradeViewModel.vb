Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamSessionGrade interface for the associated view model.
''' </summary>
Public Interface ILKExamSessionGradeViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamSessionGradeModel As LKExamSessionGradeModel

	''' <summary>
	''' Gets the ExamSession value
	''' </summary>
	ReadOnly Property ExamSession As Guid

	''' <summary>
	''' Gets the ExamBoardGrade value
	''' </summary>
	ReadOnly Property ExamBoardGrade As Guid

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

	''' <summary>
	''' Gets the OfferAccompanist value
	''' </summary>
	ReadOnly Property OfferAccompanist As Boolean

	''' <summary>
	''' Gets the AccompanistCost value
	''' </summary>
	ReadOnly Property AccompanistCost As Decimal

End Interface
