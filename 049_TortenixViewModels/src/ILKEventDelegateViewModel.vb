Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The EventDelegate interface for the associated view model.
''' </summary>
Public Interface ILKEventDelegateViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEventDelegateModel As LKEventDelegateModel

	''' <summary>
	''' Gets the EventID value
	''' </summary>
	ReadOnly Property EventID As Guid

	''' <summary>
	''' Gets the PupilID value
	''' </summary>
	ReadOnly Property PupilID As Guid

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid

	''' <summary>
	''' Gets the Booker value
	''' </summary>
	ReadOnly Property Booker As Guid

	''' <summary>
	''' Gets the Status value
	''' </summary>
	ReadOnly Property Status As String

	''' <summary>
	''' Gets the StartDate value
	''' </summary>
	ReadOnly Property StartDate As DateTime

	''' <summary>
	''' Gets the FinishDate value
	''' </summary>
	ReadOnly Property FinishDate As DateTime?

	''' <summary>
	''' Gets the LeaveRequestDate value
	''' </summary>
	ReadOnly Property LeaveRequestDate As DateTime?

	''' <summary>
	''' Gets the LeaveRequestInfo value
	''' </summary>
	ReadOnly Property LeaveRequestInfo As String

	''' <summary>
	''' Gets the LeaveReasonInfo value
	''' </summary>
	ReadOnly Property LeaveReasonInfo As String

	''' <summary>
	''' Gets the LeaveReason value
	''' </summary>
	ReadOnly Property LeaveReason As Guid?

	''' <summary>
	''' Gets the ApplicationDateTime value
	''' </summary>
	ReadOnly Property ApplicationDateTime As DateTime

	''' <summary>
	''' Gets the ApplicationRef value
	''' </summary>
	ReadOnly Property ApplicationRef As String

	''' <summary>
	''' Gets the DiscountCodeID value
	''' </summary>
	ReadOnly Property DiscountCodeID As Guid?

	''' <summary>
	''' Gets the Bursary1 value
	''' </summary>
	ReadOnly Property Bursary1 As Guid?

	''' <summary>
	''' Gets the Bursary2 value
	''' </summary>
	ReadOnly Property Bursary2 As Guid?

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid

	''' <summary>
	''' Gets the VATRate value
	''' </summary>
	ReadOnly Property VATRate As Single

	''' <summary>
	''' Gets the DepositAmt value
	''' </summary>
	ReadOnly Property DepositAmt As Decimal

	''' <summary>
	''' Gets the DepositDiscountCodeAmt value
	''' </summary>
	ReadOnly Property DepositDiscountCodeAmt As Decimal

	''' <summary>
	''' Gets the DepositBursary1Amt value
	''' </summary>
	ReadOnly Property DepositBursary1Amt As Decimal

	''' <summary>
	''' Gets the DepositBursary2Amt value
	''' </summary>
	ReadOnly Property DepositBursary2Amt As Decimal

	''' <summary>
	''' Gets the DepositGoodsValue value
	''' </summary>
	ReadOnly Property DepositGoodsValue As Decimal

	''' <summary>
	''' Gets the DepositVATValue value
	''' </summary>
	ReadOnly Property DepositVATValue As Decimal

	''' <summary>
	''' Gets the DepositInvoiceTransID value
	''' </summary>
	ReadOnly Property DepositInvoiceTransID As Guid?

	''' <summary>
	''' Gets the Fee value
	''' </summary>
	ReadOnly Property Fee As Decimal

	''' <summary>
	''' Gets the DiscountCodeAmt value
	''' </summary>
	ReadOnly Property DiscountCodeAmt As Decimal

	''' <summary>
	''' Gets the Bursary1Amt value
	''' </summary>
	ReadOnly Property Bursary1Amt As Decimal

	''' <summary>
	''' Gets the Bursary2Amt value
	''' </summary>
	ReadOnly Property Bursary2Amt As Decimal

	''' <summary>
	''' Gets the GoodsValue value
	''' </summary>
	ReadOnly Property GoodsValue As Decimal

	''' <summary>
	''' Gets the VATValue value
	''' </summary>
	ReadOnly Property VATValue As Decimal

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid?

	''' <summary>
	''' Gets the InterestSource value
	''' </summary>
	ReadOnly Property InterestSource As Guid?

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the OfferDate value
	''' </summary>
	ReadOnly Property OfferDate As DateTime?

	''' <summary>
	''' Gets the InviteDate value
	''' </summary>
	ReadOnly Property InviteDate As DateTime?

	''' <summary>
	''' Gets the ChangeRequestDate value
	''' </summary>
	ReadOnly Property ChangeRequestDate As DateTime?

	''' <summary>
	''' Gets the ChangeRequestInfo value
	''' </summary>
	ReadOnly Property ChangeRequestInfo As String

	''' <summary>
	''' Gets the EventDsc value
	''' </summary>
	ReadOnly Property EventDsc As String

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the LastName value
	''' </summary>
	ReadOnly Property LastName As String

	''' <summary>
	''' Gets the BlockAllCommunication value
	''' </summary>
	ReadOnly Property BlockAllCommunication As Boolean

	''' <summary>
	''' Gets the TransValue value
	''' </summary>
	ReadOnly Property TransValue As Decimal

	''' <summary>
	''' Gets the PaidValue value
	''' </summary>
	ReadOnly Property PaidValue As Decimal

End Interface
