Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Faculty interface for the associated view model.
''' </summary>
Public Interface ILKFacultyViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKFacultyModel As LKFacultyModel

	''' <summary>
	''' Gets the FacultyDsc value
	''' </summary>
	ReadOnly Property FacultyDsc As String

End Interface
