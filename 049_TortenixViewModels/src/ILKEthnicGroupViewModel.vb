Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The EthnicGroup interface for the associated view model.
''' </summary>
Public Interface ILKEthnicGroupViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEthnicGroupModel As LKEthnicGroupModel

	''' <summary>
	''' Gets the EthnicGroupDsc value
	''' </summary>
	ReadOnly Property EthnicGroupDsc As String

	''' <summary>
	''' Gets the Position value
	''' </summary>
	ReadOnly Property Position As Integer

	''' <summary>
	''' Gets the CentralCodes value
	''' </summary>
	ReadOnly Property CentralCodes As String

End Interface
