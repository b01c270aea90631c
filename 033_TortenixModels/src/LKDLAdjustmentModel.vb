''' <summary>
''' Holds one adjustment record as plain properties with no logic of its own. It inherits BaseModel
''' and meets ILKRowBaseModel by exposing Archive directly and ID as a read-only alias of TransID,
''' so setting TransID is what gives the row its identity. Bursary, remission and discount code
''' references are nullable, while their amounts are plain Decimals that read as zero when never
''' set.
''' </summary>
Public Class LKDLAdjustmentModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel

	Public Property TransID As Guid
	Public Property TransNo As Integer
	Public Property InvoiceTransLineID As Guid
	Public Property TransDate As Date
	Public Property Status As String
	Public Property VATCode As Guid
	Public Property VATRate As Single
	Public Property Cost As Decimal
	Public Property Bursary1 As Guid?
	Public Property Bursary2 As Guid?
	Public Property Bursary1Amt As Decimal
	Public Property Bursary2Amt As Decimal
	Public Property Remission As Guid?
	Public Property RemissionAmt As Decimal
	Public Property DiscountCodeID As Guid?
	Public Property DiscountCodeAmt As Decimal
	Public Property DiscountDsc As String
	Public Property Discount As Decimal
	Public Property GoodsValue As Decimal
	Public Property VATValue As Decimal
	Public Property Narrative As String
	Public Property LedgerCode As Guid
	Public Property CreatedBy As Guid
	Public Property AuthorisedDate As Date?
	Public Property AuthorisedBy As Guid?
	Public Property AdjReason As String
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return TransID
		End Get
	End Property
End Class
