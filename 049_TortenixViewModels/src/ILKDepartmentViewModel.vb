Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Department interface for the associated view model.
''' </summary>
Public Interface ILKDepartmentViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDepartmentModel As LKDepartmentModel

	''' <summary>
	''' Gets the DepartmentDsc value
	''' </summary>
	ReadOnly Property DepartmentDsc As String

End Interface
