Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DLRefundLine interface for the associated view model.
''' </summary>
Public Interface ILKDLRefundLineViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDLRefundLineModel As LKDLRefundLineModel

	''' <summary>
	''' Gets the TransID value
	''' </summary>
	ReadOnly Property TransID As Guid

	''' <summary>
	''' Gets the RefundType value
	''' </summary>
	ReadOnly Property RefundType As Byte

	''' <summary>
	''' Gets the CardTransaction value
	''' </summary>
	ReadOnly Property CardTransaction As Guid?

	''' <summary>
	''' Gets the ManualRef value
	''' </summary>
	ReadOnly Property ManualRef As String

	''' <summary>
	''' Gets the TransValue value
	''' </summary>
	ReadOnly Property TransValue As Decimal

End Interface
