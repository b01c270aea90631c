Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The GroupEquipment interface for the associated view model.
''' </summary>
Public Interface ILKGroupEquipmentViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupEquipmentModel As LKGroupEquipmentModel

	''' <summary>
	''' Gets the GroupEquipmentDsc value
	''' </summary>
	ReadOnly Property GroupEquipmentDsc As String

	''' <summary>
	''' Gets the GroupID value
	''' </summary>
	ReadOnly Property GroupID As Guid

	''' <summary>
	''' Gets the SizeRequired value
	''' </summary>
	ReadOnly Property SizeRequired As Boolean

	''' <summary>
	''' Gets the SizeExample value
	''' </summary>
	ReadOnly Property SizeExample As String

	''' <summary>
	''' Gets the Mandatory value
	''' </summary>
	ReadOnly Property Mandatory As Boolean

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

End Interface
