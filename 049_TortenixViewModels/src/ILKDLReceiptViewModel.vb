Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DLReceipt interface for the associated view model.
''' </summary>
Public Interface ILKDLReceiptViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDLReceiptModel As LKDLReceiptModel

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
	''' Gets the ReceiptType value
	''' </summary>
	ReadOnly Property ReceiptType As Byte

	''' <summary>
	''' Gets the Narrative value
	''' </summary>
	ReadOnly Property Narrative As String

	''' <summary>
	''' Gets the ChequeNo value
	''' </summary>
	ReadOnly Property ChequeNo As String

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid

	''' <summary>
	''' Gets the CardTransaction value
	''' </summary>
	ReadOnly Property CardTransaction As Guid?

	''' <summary>
	''' Gets the PaySlipNo value
	''' </summary>
	ReadOnly Property PaySlipNo As String

	''' <summary>
	''' Gets the PaySlipDate value
	''' </summary>
	ReadOnly Property PaySlipDate As DateTime?

End Interface
