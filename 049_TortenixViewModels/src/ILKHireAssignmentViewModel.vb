Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The HireAssignment interface for the associated view model.
''' </summary>
Public Interface ILKHireAssignmentViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKHireAssignmentModel As LKHireAssignmentModel

	''' <summary>
	''' Gets the DateProvided value
	''' </summary>
	ReadOnly Property DateProvided As DateTime?

	''' <summary>
	''' Gets the DateReturnDue value
	''' </summary>
	ReadOnly Property DateReturnDue As DateTime?

	''' <summary>
	''' Gets the DateReturned value
	''' </summary>
	ReadOnly Property DateReturned As DateTime?

	''' <summary>
	''' Gets the HireType value
	''' </summary>
	ReadOnly Property HireType As String

	''' <summary>
	''' Gets the PupilFirstName value
	''' </summary>
	ReadOnly Property PupilFirstName As String

	''' <summary>
	''' Gets the PupilLastName value
	''' </summary>
	ReadOnly Property PupilLastName As String

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the ContactName value
	''' </summary>
	ReadOnly Property ContactName As String

End Interface
