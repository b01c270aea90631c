Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Disability interface for the associated view model.
''' </summary>
Public Interface ILKDisabilityViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDisabilityModel As LKDisabilityModel

	''' <summary>
	''' Gets the DisabilityDsc value
	''' </summary>
	ReadOnly Property DisabilityDsc As String

	''' <summary>
	''' Gets the RequiresAdditionalNotes value
	''' </summary>
	ReadOnly Property RequiresAdditionalNotes As Boolean

End Interface
