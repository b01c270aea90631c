Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The GroupMemberBilling interface for the associated view model.
''' </summary>
Public Interface ILKGroupMemberBillingViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupMemberBillingModel As LKGroupMemberBillingModel

	''' <summary>
	''' Gets the GroupMemberID value
	''' </summary>
	ReadOnly Property GroupMemberID As Guid

	''' <summary>
	''' Gets the AcademicYear value
	''' </summary>
	ReadOnly Property AcademicYear As Guid

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

	''' <summary>
	''' Gets the DiscountDsc value
	''' </summary>
	ReadOnly Property DiscountDsc As String

	''' <summary>
	''' Gets the Discount value
	''' </summary>
	ReadOnly Property Discount As Decimal

	''' <summary>
	''' Gets the Bursary1 value
	''' </summary>
	ReadOnly Property Bursary1 As Guid?

	''' <summary>
	''' Gets the Bursary1Amt value
	''' </summary>
	ReadOnly Property Bursary1Amt As Decimal

	''' <summary>
	''' Gets the Bursary2 value
	''' </summary>
	ReadOnly Property Bursary2 As Guid?

	''' <summary>
	''' Gets the Bursary2Amt value
	''' </summary>
	ReadOnly Property Bursary2Amt As Decimal

	''' <summary>
	''' Gets the Remission value
	''' </summary>
	ReadOnly Property Remission As Guid?

	''' <summary>
	''' Gets the RemissionAmt value
	''' </summary>
	ReadOnly Property RemissionAmt As Decimal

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
	''' Gets the AcademicYearDsc value
	''' </summary>
	ReadOnly Property AcademicYearDsc As String

	''' <summary>
	''' Gets the AcademicYearNo value
	''' </summary>
	ReadOnly Property AcademicYearNo As Integer

	''' <summary>
	''' Gets the TransNo value
	''' </summary>
	ReadOnly Property TransNo As Integer

	''' <summary>
	''' Gets the TransID value
	''' </summary>
	ReadOnly Property TransID As Guid

End Interface
