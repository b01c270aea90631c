Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The InterestSource interface for the associated view model.
''' </summary>
Public Interface ILKInterestSourceViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKInterestSourceModel As LKInterestSourceModel

	''' <summary>
	''' Gets the InterestSourceDsc value
	''' </summary>
	ReadOnly Property InterestSourceDsc As String

End Interface
