Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DLRefund interface for the associated view model.
''' </summary>
Public Interface ILKDLRefundViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDLRefundModel As LKDLRefundModel

	''' <summary>
	''' Gets the TransNo value
	''' </summary>
	ReadOnly Property TransNo As Integer

	''' <summary>
	''' Gets the TransDate value
	''' </summary>
	ReadOnly Property TransDate As DateTime

	''' <summary>
	''' Gets the TransValue value
	''' </summary>
	ReadOnly Property TransValue As Decimal

	''' <summary>
	''' Gets the Narrative value
	''' </summary>
	ReadOnly Property Narrative As String

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid

	''' <summary>
	''' Gets the Status value
	''' </summary>
	ReadOnly Property Status As String

	''' <summary>
	''' Gets the CreatedBy value
	''' </summary>
	ReadOnly Property CreatedBy As Guid

	''' <summary>
	''' Gets the AuthorisedDate value
	''' </summary>
	ReadOnly Property AuthorisedDate As DateTime?

	''' <summary>
	''' Gets the AuthorisedBy value
	''' </summary>
	ReadOnly Property AuthorisedBy As Guid?

End Interface
