' Holds one billing row for a group member as flat properties, exposed through ILKRowBaseModel so
' interface-based code can read its key and archive flag. The interface ID is answered by
' GroupMemberBilling, not GroupMemberID, so billing rows are told apart by their own key.
Imports Newtonsoft.Json
Imports Tortenix.Core


Public Class LKGroupMemberBillingModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region "Properties"

  Public Property GroupMemberBilling As Guid
  Public Property GroupMemberID As Guid
  Public Property AcademicYear As Guid
  Public Property Debtor As Guid
  Public Property Cost As Decimal
  Public Property DiscountDsc As String
  Public Property Discount As Decimal
  ''' <summary>
  ''' The bursary and remission references can be Nothing, but their amounts are plain Decimal, so
  ''' an absent reference still has an amount that defaults to 0.
  ''' </summary>
  Public Property Bursary1 As Nullable(Of Guid)
  Public Property Bursary1Amt As Decimal
  Public Property Bursary2 As Nullable(Of Guid)
  Public Property Bursary2Amt As Decimal
  Public Property Remission As Nullable(Of Guid)
  Public Property RemissionAmt As Decimal
  Public Property GoodsValue As Decimal
  Public Property VATRate As Single
  Public Property VATValue As Decimal
  Public Property AcademicYearDsc As String
  Public Property AcademicYearNo As Integer
  Public Property TransNo As Integer
  Public Property TransID As Guid
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return GroupMemberBilling
    End Get
  End Property

End Class
