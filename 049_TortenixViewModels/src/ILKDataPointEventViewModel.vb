Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DataPointEvent interface for the associated view model.
''' </summary>
Public Interface ILKDataPointEventViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDataPointEventModel As LKDataPointEventModel

	''' <summary>
	''' Gets the DataPoint value
	''' </summary>
	ReadOnly Property DataPoint As Guid

	''' <summary>
	''' Gets the DateTime value
	''' </summary>
	ReadOnly Property DateTime As Date

	''' <summary>
	''' Gets the ContactID value
	''' </summary>
	ReadOnly Property ContactID As Guid

	''' <summary>
	''' Gets the DataValue value
	''' </summary>
	ReadOnly Property DataValue As Integer

	''' <summary>
	''' Gets the DataXML value
	''' </summary>
	ReadOnly Property DataXML As String

End Interface
