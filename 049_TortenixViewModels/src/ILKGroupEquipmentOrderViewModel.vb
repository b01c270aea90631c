Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The GroupEquipmentOrder interface for the associated view model.
''' </summary>
Public Interface ILKGroupEquipmentOrderViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupEquipmentOrderModel As LKGroupEquipmentOrderModel

	''' <summary>
	''' Gets the GroupMemberID value
	''' </summary>
	ReadOnly Property GroupMemberID As Guid

	''' <summary>
	''' Gets the GroupEquipment value
	''' </summary>
	ReadOnly Property GroupEquipment As Guid

	''' <summary>
	''' Gets the OrderDate value
	''' </summary>
	ReadOnly Property OrderDate As DateTime

	''' <summary>
	''' Gets the Size value
	''' </summary>
	ReadOnly Property Size As String

	''' <summary>
	''' Gets the Qty value
	''' </summary>
	ReadOnly Property Qty As Integer

	''' <summary>
	''' Gets the GoodsValue value
	''' </summary>
	ReadOnly Property GoodsValue As Decimal

	''' <summary>
	''' Gets the VATRate value
	''' </summary>
	ReadOnly Property VATRate As Single

	''' <summary>
	''' Gets the VATValue value
	''' </summary>
	ReadOnly Property VATValue As Decimal

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid?

End Interface
