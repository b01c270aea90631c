Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Genre interface for the associated view model.
''' </summary>
Public Interface ILKGenreViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGenreModel As LKGenreModel

	''' <summary>
	''' Gets the GenreDsc value
	''' </summary>
	ReadOnly Property GenreDsc As String

	''' <summary>
	''' Gets the Position value
	''' </summary>
	ReadOnly Property Position As Integer

End Interface
