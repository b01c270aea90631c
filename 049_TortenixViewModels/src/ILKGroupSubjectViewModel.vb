Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The GroupSubject interface for the associated view model.
''' </summary>
Public Interface ILKGroupSubjectViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupSubjectModel As LKGroupSubjectModel

	''' <summary>
	''' Gets the GroupID value
	''' </summary>
	ReadOnly Property GroupID As Guid

	''' <summary>
	''' Gets the Subject value
	''' </summary>
	ReadOnly Property Subject As Guid

End Interface
