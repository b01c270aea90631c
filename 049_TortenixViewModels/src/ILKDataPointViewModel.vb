Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DataPoint interface for the associated view model.
''' </summary>
Public Interface ILKDataPointViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDataPointModel As LKDataPointModel

	''' <summary>
	''' Gets the DataPointDsc value
	''' </summary>
	ReadOnly Property DataPointDsc As String

	''' <summary>
	''' Gets the Campaign value
	''' </summary>
	ReadOnly Property Campaign As Guid

	''' <summary>
	''' Gets the Award value
	''' </summary>
	ReadOnly Property Award As Integer

	''' <summary>
	''' Gets the RecordRepeats value
	''' </summary>
	ReadOnly Property RecordRepeats As Boolean

End Interface
