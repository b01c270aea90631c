Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The EventDelegateExtra interface for the associated view model.
''' </summary>
Public Interface ILKEventDelegateExtraViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEventDelegateExtraModel As LKEventDelegateExtraModel

	''' <summary>
	''' Gets the EventExtra value
	''' </summary>
	ReadOnly Property EventExtra As Guid

	''' <summary>
	''' Gets the EventDelegate value
	''' </summary>
	ReadOnly Property EventDelegate As Guid

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid?

	''' <summary>
	''' Gets the VATRate value
	''' </summary>
	ReadOnly Property VATRate As Single

	''' <summary>
	''' Gets the VATValue value
	''' </summary>
	ReadOnly Property VATValue As Decimal

	''' <summary>
	''' Gets the GoodsValue value
	''' </summary>
	ReadOnly Property GoodsValue As Decimal

	''' <summary>
	''' Gets the Notes value
	''' </summary>
	ReadOnly Property Notes As String

End Interface
